' About box that shows the product version on load and closes on OK. Each link label's text is
' opened with the shell through Process.Start, and the mail label is prefixed with mailto: so the
' default mail handler receives it.
Namespace JalsaTro.SensorDOG
Public Class InfoForm

    Private Sub InfoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVer.Text = Application.ProductVersion
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub lblURL_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblURL.LinkClicked
        ' The label text is passed as it is, so it must be something the shell can open.
        Process.Start(lblURL.Text)
    End Sub

    Private Sub lblMail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblMail.LinkClicked
        Process.Start("mailto:" + lblMail.Text)
    End Sub

    Private Sub lblHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblHelp.LinkClicked
        Process.Start(lblHelp.Text)
    End Sub
End Class
End Namespace
