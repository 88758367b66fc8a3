Namespace JalsaTro.ImageButton
    ''' <summary>
    ''' 画像で描くボタン。通常、押下中、マウスオーバー、無効の画像を切り替えて描く。
    ''' TransparencyKeyColor の色は透過する
    ''' </summary>
    Public Class ImageButtonCtl
        Inherits Button

        ''' <summary>
        ''' The mouse handlers set these two flags and only CurrentImage reads them. Each change
        ''' calls Invalidate so that OnPaint redraws the button.
        ''' </summary>
        Private m_pressed As Boolean
        Private m_hover As Boolean

        Public Property NormalImage As Image
        Public Property PressedImage As Image
        Public Property HoverImage As Image
        Public Property DisabledImage As Image
        Public Property IsAutoButtonImage As Boolean
        Public Property TransparencyKeyColor As Color = Color.Empty

        Public Sub New()
            ' SupportsTransparentBackColor lets BackColor be Transparent so the parent shows
            ' around the image. Double buffering avoids flicker when the images swap.
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            ' Only the left button shows the pressed image. Other buttons still reach the base
            ' handler.
            If e.Button = MouseButtons.Left Then m_pressed = True : Invalidate()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            m_pressed = False : Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            m_hover = True : Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            ' Leaving also clears the pressed flag, so dragging out with the button held shows the
            ' normal image again.
            m_hover = False : m_pressed = False : Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        ''' <summary>
        ''' いまの状態で描く画像
        ''' </summary>
        Private Function CurrentImage() As Image
            ' The checks run in priority order: disabled, pressed, hover, then normal. A state
            ' with no image falls through to the next one. For example, pressing with no
            ' PressedImage while hovering shows HoverImage.
            If Not Enabled AndAlso DisabledImage IsNot Nothing Then Return DisabledImage
            If m_pressed AndAlso PressedImage IsNot Nothing Then Return PressedImage
            If m_hover AndAlso HoverImage IsNot Nothing Then Return HoverImage
            Return NormalImage
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' Replaces the base button drawing: only the background is painted before the image,
            ' so no text or border is drawn.
            MyBase.OnPaintBackground(e)
            Dim img As Image = CurrentImage()
            If img Is Nothing Then Exit Sub
            ' Draws a copy, so MakeTransparent leaves the set image unchanged. The copy is drawn
            ' from the top-left corner at the image's own size, not stretched to fit the button.
            Using bmp As New Bitmap(img)
                If Not TransparencyKeyColor.IsEmpty Then bmp.MakeTransparent(TransparencyKeyColor)
                e.Graphics.DrawImage(bmp, 0, 0, img.Width, img.Height)
            End Using
        End Sub
    End Class
End Namespace
