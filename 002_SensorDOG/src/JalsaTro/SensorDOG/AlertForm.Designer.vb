Namespace JalsaTro.SensorDOG
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlertForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.picAlert = New System.Windows.Forms.PictureBox
        CType(Me.picAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picAlert
        '
        Me.picAlert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picAlert.Location = New System.Drawing.Point(0, 0)
        Me.picAlert.Name = "picAlert"
        Me.picAlert.Size = New System.Drawing.Size(292, 273)
        Me.picAlert.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picAlert.TabIndex = 0
        Me.picAlert.TabStop = False
        '
        'AlertForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.picAlert)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "AlertForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "AlertForm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picAlert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picAlert As System.Windows.Forms.PictureBox
End Class
End Namespace
