''' <summary>
''' Prefills a modal dialog with the first channel's user name and, only on OK, replaces the
''' collection's channels with one channel built from the entered text.
''' </summary>
Public Class frmConfig

    Public Sub ShowConfigDialog(ByRef chCol As ChannelCollection)

        If chCol.Channels.Count > 0 Then
            Me.txtChannel.Text = chCol.Channels(0).UserName
        End If
        Me.ShowDialog()

        Dim ch As New ChannelCollection.Channel
        ch.UserName = Me.txtChannel.Text

        If MyBase.DialogResult = Windows.Forms.DialogResult.OK Then
            chCol.Channels.Clear()
            chCol.Channels.Add(ch)
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Setting DialogResult closes the modal dialog.
        MyBase.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
