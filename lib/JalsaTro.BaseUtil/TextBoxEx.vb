Namespace JalsaTro.BaseUtil
    ''' <summary>
    ''' 数字だけを受け付けるモードを持つテキストボックス
    ''' </summary>
    Public Class TextBoxEx
        Inherits TextBox

        Public Enum TextModeEnum
            Text
            NumberInt
            Numeric
        End Enum

        Public Property TextMode As TextModeEnum = TextModeEnum.Text
        ''' <summary>
        ''' 数字モードで空にしたとき 0 を表示する
        ''' </summary>
        Public Property PrintZero As Boolean
        Public Property TextFormat As String

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' In both number modes, only digits and control keys such as Backspace get through. A
            ' minus sign or a decimal point is refused even in Numeric. Text set or pasted without
            ' a key press is not filtered here.
            If TextMode <> TextModeEnum.Text AndAlso Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ' When the user leaves an empty number box with PrintZero set, the box is filled with
            ' "0". TextFormat is not applied here.
            If TextMode <> TextModeEnum.Text AndAlso Text = "" AndAlso PrintZero Then Text = "0"
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace
