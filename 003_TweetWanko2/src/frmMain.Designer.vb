<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mimiRight = New JalsaTro.ImageButton.ImageButtonCtl()
        Me.mimiLeft = New JalsaTro.ImageButton.ImageButtonCtl()
        Me.picWankoFace = New System.Windows.Forms.PictureBox()
        Me.picWankoNoFace = New System.Windows.Forms.PictureBox()
        Me.RightClickMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.最小化ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        CType(Me.picWankoFace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWankoNoFace, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RightClickMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'mimiRight
        '
        Me.mimiRight.BackColor = System.Drawing.Color.Transparent
        Me.mimiRight.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.mimiRight.DisabledImage = Nothing
        Me.mimiRight.HoverImage = Nothing
        Me.mimiRight.IsAutoButtonImage = False
        Me.mimiRight.Location = New System.Drawing.Point(-2, 201)
        Me.mimiRight.Name = "mimiRight"
        Me.mimiRight.NormalImage = CType(resources.GetObject("mimiRight.NormalImage"), System.Drawing.Image)
        Me.mimiRight.PressedImage = CType(resources.GetObject("mimiRight.PressedImage"), System.Drawing.Image)
        Me.mimiRight.Size = New System.Drawing.Size(200, 200)
        Me.mimiRight.TabIndex = 0
        Me.mimiRight.TransparencyKeyColor = System.Drawing.Color.Fuchsia
        '
        'mimiLeft
        '
        Me.mimiLeft.BackColor = System.Drawing.Color.Transparent
        Me.mimiLeft.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.mimiLeft.DisabledImage = Nothing
        Me.mimiLeft.HoverImage = Nothing
        Me.mimiLeft.IsAutoButtonImage = False
        Me.mimiLeft.Location = New System.Drawing.Point(594, 200)
        Me.mimiLeft.Name = "mimiLeft"
        Me.mimiLeft.NormalImage = CType(resources.GetObject("mimiLeft.NormalImage"), System.Drawing.Image)
        Me.mimiLeft.PressedImage = CType(resources.GetObject("mimiLeft.PressedImage"), System.Drawing.Image)
        Me.mimiLeft.Size = New System.Drawing.Size(200, 200)
        Me.mimiLeft.TabIndex = 1
        Me.mimiLeft.TransparencyKeyColor = System.Drawing.Color.Fuchsia
        '
        'picWankoFace
        '
        Me.picWankoFace.Image = CType(resources.GetObject("picWankoFace.Image"), System.Drawing.Image)
        Me.picWankoFace.Location = New System.Drawing.Point(95, 35)
        Me.picWankoFace.Name = "picWankoFace"
        Me.picWankoFace.Size = New System.Drawing.Size(79, 58)
        Me.picWankoFace.TabIndex = 2
        Me.picWankoFace.TabStop = False
        Me.picWankoFace.Visible = False
        '
        'picWankoNoFace
        '
        Me.picWankoNoFace.Image = CType(resources.GetObject("picWankoNoFace.Image"), System.Drawing.Image)
        Me.picWankoNoFace.Location = New System.Drawing.Point(95, 99)
        Me.picWankoNoFace.Name = "picWankoNoFace"
        Me.picWankoNoFace.Size = New System.Drawing.Size(79, 54)
        Me.picWankoNoFace.TabIndex = 3
        Me.picWankoNoFace.TabStop = False
        Me.picWankoNoFace.Visible = False
        '
        'RightClickMenu
        '
        Me.RightClickMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.設定ToolStripMenuItem, Me.ToolStripSeparator1, Me.最小化ToolStripMenuItem, Me.終了ToolStripMenuItem})
        Me.RightClickMenu.Name = "RightClickMenu"
        Me.RightClickMenu.ShowImageMargin = False
        Me.RightClickMenu.Size = New System.Drawing.Size(82, 76)
        '
        '設定ToolStripMenuItem
        '
        Me.設定ToolStripMenuItem.Name = "設定ToolStripMenuItem"
        Me.設定ToolStripMenuItem.Size = New System.Drawing.Size(81, 22)
        Me.設定ToolStripMenuItem.Text = "設定"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(78, 6)
        '
        '最小化ToolStripMenuItem
        '
        Me.最小化ToolStripMenuItem.Name = "最小化ToolStripMenuItem"
        Me.最小化ToolStripMenuItem.Size = New System.Drawing.Size(81, 22)
        Me.最小化ToolStripMenuItem.Text = "最小化"
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Size = New System.Drawing.Size(81, 22)
        Me.終了ToolStripMenuItem.Text = "終了"
        '
        'lblDate
        '
        Me.lblDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDate.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDate.Location = New System.Drawing.Point(200, 522)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(392, 29)
        Me.lblDate.TabIndex = 4
        Me.lblDate.Text = "0000/00/00 00:00:00"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblText
        '
        Me.lblText.BackColor = System.Drawing.Color.Transparent
        Me.lblText.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblText.Location = New System.Drawing.Point(196, 315)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(396, 194)
        Me.lblText.TabIndex = 4
        Me.lblText.Text = "１２３４５６７８９０"
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(200, 274)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(392, 29)
        Me.lblUserName.TabIndex = 5
        Me.lblUserName.Text = "XXXXXXXXXX"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "ついーとわんこ"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(801, 655)
        Me.ContextMenuStrip = Me.RightClickMenu
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.picWankoNoFace)
        Me.Controls.Add(Me.mimiLeft)
        Me.Controls.Add(Me.mimiRight)
        Me.Controls.Add(Me.picWankoFace)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.ShowInTaskbar = False
        Me.Text = "ついーとわんこ"
        Me.TransparencyKey = System.Drawing.Color.Fuchsia
        CType(Me.picWankoFace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWankoNoFace, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RightClickMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mimiRight As JalsaTro.ImageButton.ImageButtonCtl
    Friend WithEvents mimiLeft As JalsaTro.ImageButton.ImageButtonCtl
    Friend WithEvents picWankoFace As System.Windows.Forms.PictureBox
    Friend WithEvents picWankoNoFace As System.Windows.Forms.PictureBox
    Friend WithEvents RightClickMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 最小化ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon

End Class
