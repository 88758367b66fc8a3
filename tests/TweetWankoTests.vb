Imports TweetWanko2

''' <summary>Jobs T1 to T6 of TweetWanko2, through frmMain.</summary>
Public Class TweetWankoTests
    Implements IDisposable

    ''' <summary>
    ''' Channel.xml in the program directory holds the left ear's user.
    ''' </summary>
    Private ReadOnly channelXml As String = Path.Combine(Dir, "Channel.xml")
    Private ReadOnly forms As New List(Of Form)

    Public Sub New()
        IO.File.Delete(channelXml)
        ' Each test starts with a saved account so that frmMain can sign in.
        TwWankoTests.SaveAccount("wanko", "secret")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As frmMain In forms
            ' Each form's tray icon is hidden before the form is closed.
            f.NotifyIcon1.Visible = False
            f.Close()
        Next
        Application.DoEvents()
    End Sub

    Private Function start(Optional ByVal leftUser As String = Nothing) As frmMain
        ' When a user is given, Channel.xml is written before the form is built, so the form reads
        ' that user at start.
        If leftUser IsNot Nothing Then
            Dim ch As New ChannelCollection()
            ch.Channels.Add(New ChannelCollection.Channel With {.UserName = leftUser})
            JalsaTro.BaseUtil.XmlText.WriteXmlFile(ch, channelXml)
        End If
        Dim f As New frmMain()
        forms.Add(f)
        f.Show()
        Return f
    End Function

    Private Shared Function shown(ByVal f As frmMain) As String()
        ' Nothing is returned while the face is shown, that is, while lblText is hidden.
        If Not f.lblText.Visible Then Return Nothing
        Return {f.lblText.Text, f.lblUserName.Text, f.lblDate.Text}
    End Function

    <Fact>
    Public Sub T1_StartSignsInAndShowsTheFaceAndTrayIcon()
        NewTwitter()
        Dim f As frmMain = start()
        Assert.NotNull(f.BackgroundImage)
        Assert.False(f.lblText.Visible)
        Assert.True(f.NotifyIcon1.Visible)
        Assert.Same(f.Icon, f.NotifyIcon1.Icon)
    End Sub

    <Fact>
    Public Sub T1_FailedSignInShowsTheMessageAndEnds()
        NewTwitter()
        IO.File.Delete(Path.Combine(Dir, "twWankoConfig.xml"))
        Using p As Process = StartCopy("TweetWanko2.exe")
            Assert.True(WaitFor(Function() FindWindow("確認") IsNot Nothing))
            Xdotool("mousemove --window " & FindWindow("OK") & " 10 10 click 1")
            Assert.True(p.WaitForExit(10000))
        End Using
    End Sub

    <Fact>
    Public Sub T2_RightEarShowsTheNewestRecentPasowankoPostOfTheHomeTimeline_OrTheFace()
        ' Post's third argument is minutes ago. The expected date below is Now minus 5 minutes,
        ' which matches the post made with 5.
        NewTwitter(Post("sensor", "古い", 90), Post("sensor", "新しい", 5), Post("other", "よそ", 1), Post("wanko", "手で", 1, "web"))
        Dim f As frmMain = start()
        f.mimiRight.PerformClick()
        ' Only the first 16 characters of the date, yyyy/MM/dd HH:mm, are compared, and the screen
        ' name "sensor" is shown as "センサー".
        Assert.Equal({"新しい", "センサー", Format(Now.AddMinutes(-5), "yyyy/MM/dd HH:mm")}, shown(f).Select(Function(s, i) If(i = 2, s.Substring(0, 16), s)))

        ' With only the 90-minute-old post and the "web" post left, nothing qualifies, so the face
        ' comes back.
        NewTwitter(Post("sensor", "古い", 90), Post("wanko", "手で", 1, "web"))
        f.mimiRight.PerformClick()
        Assert.Null(shown(f))
    End Sub

    <Fact>
    Public Sub T3_LeftEarShowsTheChannelUsersNewestPost_UnknownUserGets404Message()
        NewTwitter(Post("sensor", "前", 30, "web"), Post("sensor", "後", 10, "web"), Post("wanko", "自分", 1))
        Dim f As frmMain = start("sensor")
        f.mimiLeft.PerformClick()
        ' Of the channel user's two posts, the one from 10 minutes ago is newer than the one from
        ' 30, and a "web" source does not exclude it here.
        Assert.Equal("後", shown(f)(0))

        Dim g As frmMain = start("nobody")
        Dim texts As New List(Of String)
        AnswerMessageBox(texts)
        g.mimiLeft.PerformClick()
        ' An unknown channel user gives exactly one message box with the user-not-found text.
        Assert.Contains("『左耳で受信するつぶやき』に設定されたユーザが見つからなかった", texts.Single())
    End Sub

    <Fact>
    Public Sub T4_SettingsDialogSetsTheLeftEarUser_AndChannelXmlKeepsItForTheNextStart()
        NewTwitter(Post("other", "よその声", 3, "web"))
        Dim f As frmMain = start()
        WhenShown(Function(d) TypeOf d Is frmConfig, Sub(d)
                                                        DirectCast(d, frmConfig).txtChannel.Text = "other"
                                                        DirectCast(d, frmConfig).btnOk.PerformClick()
                                                    End Sub)
        ' The menu item opens frmConfig, and the handler registered above sets the channel and
        ' presses OK.
        f.設定ToolStripMenuItem.PerformClick()
        ' A fresh form reads Channel.xml, which shows the setting was saved to the file.
        Dim g As frmMain = start()
        g.mimiLeft.PerformClick()
        Assert.Equal("よその声", shown(g)(0))
    End Sub

    <Fact>
    Public Sub T5_MinimizeHidesTheWindow_TrayDoubleClickShowsIt()
        NewTwitter()
        Dim f As frmMain = start()
        f.最小化ToolStripMenuItem.PerformClick()
        Assert.False(f.Visible)
        ' The tray's private double-click handler is called directly with a left double-click.
        Invoke(f, "NotifyIcon1_MouseDoubleClick", f.NotifyIcon1, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Assert.True(f.Visible)
    End Sub

    <Fact>
    Public Sub T6_LeftDragMovesTheWindow_RightDragDoesNot()
        NewTwitter()
        Dim f As frmMain = start()
        Dim at As Point = f.Location
        ' Pressing at (10,10) and moving to (30,25) moves the window by (20,15).
        Invoke(f.lblText, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        Invoke(f.lblText, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 30, 25, 0))
        Assert.Equal(New Point(at.X + 20, at.Y + 15), f.Location)
        ' A move with the right button held leaves the window where it is.
        Invoke(f.lblText, "OnMouseMove", New MouseEventArgs(MouseButtons.Right, 0, 50, 50, 0))
        Assert.Equal(New Point(at.X + 20, at.Y + 15), f.Location)
    End Sub

    <Fact>
    Public Sub T6_QuitEndsTheProgram()
        NewTwitter()
        Using p As Process = StartCopy("TweetWanko2.exe", Path.Combine(Dir, "twWankoConfig.xml"))
            Assert.True(WaitFor(Function() FindWindow("ついーとわんこ") IsNot Nothing))
            ' Right-clicking inside the window opens its menu; after a second for it to show, Up
            ' then Return chooses the last item.
            Xdotool("mousemove --window " & FindWindow("ついーとわんこ") & " 300 100 click 3")
            Threading.Thread.Sleep(1000)
            Xdotool("key Up Return")
            Assert.True(p.WaitForExit(10000))
        End Using
    End Sub
End Class

''' <summary>The ears' control draws the image of its state, with the key colour see-through.</summary>
Public Class ImageButtonTests
    ''' <summary>
    ''' Builds a 10×10 bitmap of one colour, used as a state image.
    ''' </summary>
    Private Shared Function solid(ByVal c As Color) As Bitmap
        Dim b As New Bitmap(10, 10)
        Using g As Graphics = Graphics.FromImage(b)
            g.Clear(c)
        End Using
        Return b
    End Function

    ''' <summary>
    ''' Draws the control into a bitmap and returns its centre pixel as a plain ARGB colour.
    ''' </summary>
    Private Shared Function drawn(ByVal b As Control) As Color
        Using bmp As New Bitmap(10, 10)
            b.DrawToBitmap(bmp, New Rectangle(0, 0, 10, 10))
            Return Color.FromArgb(bmp.GetPixel(5, 5).ToArgb())
        End Using
    End Function

    <Fact>
    Public Sub ImageButton_DrawsNormalPressedAndDisabledImages_AndTheKeyColourIsSeeThrough()
        ' The lime form shows through wherever the button draws nothing.
        Dim f As New Form With {.BackColor = Color.Lime}
        Dim b As New JalsaTro.ImageButton.ImageButtonCtl With {.Size = New Size(10, 10), .BackColor = Color.Transparent, .NormalImage = solid(Color.Red),
            .PressedImage = solid(Color.Blue), .DisabledImage = solid(Color.Gray), .TransparencyKeyColor = Color.Fuchsia}
        f.Controls.Add(b)
        f.Show()
        Assert.Equal(Color.Red.ToArgb(), drawn(b).ToArgb())
        Invoke(b, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(Color.Blue.ToArgb(), drawn(b).ToArgb())
        ' The mouse is released first, so the disabled image is checked without a pressed state.
        Invoke(b, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        b.Enabled = False
        Assert.Equal(Color.Gray.ToArgb(), drawn(b).ToArgb())
        b.Enabled = True
        ' An image made entirely of the key colour must not be drawn as fuchsia, because that
        ' colour is see-through.
        b.NormalImage = solid(Color.Fuchsia)
        Assert.NotEqual(Color.Fuchsia.ToArgb(), drawn(b).ToArgb())
        f.Close()
    End Sub
End Class
