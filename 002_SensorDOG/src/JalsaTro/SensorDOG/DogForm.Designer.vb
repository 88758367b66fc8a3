Namespace JalsaTro.SensorDOG
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DogForm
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.picDogView = New System.Windows.Forms.PictureBox
        CType(Me.picDogView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picDogView
        '
        Me.picDogView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picDogView.Location = New System.Drawing.Point(0, 0)
        Me.picDogView.Name = "picDogView"
        Me.picDogView.Size = New System.Drawing.Size(292, 273)
        Me.picDogView.TabIndex = 0
        Me.picDogView.TabStop = False
        '
        'DogForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.picDogView)
        Me.Name = "DogForm"
        Me.Text = "パソわんこ"
        CType(Me.picDogView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picDogView As System.Windows.Forms.PictureBox

End Class
End Namespace
