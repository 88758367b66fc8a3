' Shows a borderless, see-through desktop window with a dog picture and, every 30 seconds or on an
' ear click, a tweet fetched through a ChannelCollection. Load makes the background transparent,
' shows the face image, puts an icon in the tray, and calls initTwitter. initTwitter loads
' Channel.xml into m_channel, or falls back to one default channel, and then hands it a
' TwitterAPI. reloadTwitter asks m_channel for a status and shows its text, user and time over the
' empty-face image, or returns to the face image when none comes back. The tray menu hides the
' window, exits, or edits m_channel and saves it back to Channel.xml.
Option Strict On
Option Explicit On

Imports JalsaTro.SensorDog
Imports JalsaTro.ImageButton
Imports System.Text
Imports System.Runtime.InteropServices
Imports JalsaTro.BaseUtil

Public Class frmMain

#Region "外観を設定する"
    ''' <summary>
    ''' The designer's TransparencyKey and the ear buttons' TransparencyKeyColor are Fuchsia too.
    ''' Keep them equal, or the magenta areas will show instead of being see-through.
    ''' </summary>
    Private transparentKeyColor As Color = Color.Fuchsia
#End Region

#Region "ドラッグによるウィンドウ移動"

    ' フォームのドラッグ開始位置
    Private mousePoint As Point

    ''' <summary>
    ''' マウスダウン
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">マウスイベントデータ</param>
    ''' <remarks></remarks>
    Private Sub frmMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, lblText.MouseDown, lblDate.MouseDown, lblUserName.MouseDown

        ' 左ボタンが押されていない場合は処理を行わない
        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left = False Then
            ' Because VB compares left to right, this reads ((masked = Left) = False); a
            ' right-button press masks to None, so it returns and mousePoint keeps its old grab
            ' point.
            Return
        End If

        ' ドラッグ開始位置を記憶する
        mousePoint = New Point(e.X, e.Y)

    End Sub

    ''' <summary>
    ''' マウスムーブ
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">マウスイベントデータ</param>
    ''' <remarks>マウスドラッグ時、ドラッグした分フォームを移動する</remarks>
    Private Sub frmMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, lblText.MouseMove, lblDate.MouseMove, lblUserName.MouseMove

        ' 左ボタンが押されていない場合は処理を行わない
        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left = False Then
            ' Hovering gives Button None and returns here. Otherwise the form moves by the
            ' cursor's offset from the grab point: grabbing at (10,10) and then seeing (15,12)
            ' shifts the form by (5,2), which puts the grab point back under the cursor.
            Return
        End If

        ' ドラッグしただけフォーム移動を行う
        Me.Location = New Point(Me.Location.X + e.X - mousePoint.X, _
                                Me.Location.Y + e.Y - mousePoint.Y)

        Return

    End Sub

#End Region

#Region "フィールド(Private)"

    ''' <summary>
    ''' Holds the channel list and the selected channel; stays Nothing until initTwitter runs, then
    ''' is shared by the ear clicks, the timer and the settings dialog.
    ''' </summary>
    Private m_channel As ChannelCollection

    ''' <summary>
    ''' Declared WithEvents so m_timRefresh_Tick binds to it; it is created only after initTwitter
    ''' has returned.
    ''' </summary>
    Private WithEvents m_timRefresh As Timer

#End Region

#Region "定数"

    ''' <summary>
    ''' 更新間隔
    ''' </summary>
    ''' <remarks></remarks>
    Private Const RefreshInterval As Integer = 1000 * 30

#End Region

#Region "フォームを読み込む"

    ''' <summary>
    ''' フォームをロードする
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント発生原因</param>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any failure during startup ends the process through disposeApplication, so the window
        ' never runs half-initialised.
        Try

            ' ウィンドウの背景を透過色にする
            BackColor = transparentKeyColor
            ' Painting the background in the key colour and making that colour the form's key
            ' leaves only the picture's non-key pixels visible.
            TransparencyKey = transparentKeyColor

            ' 画像をセットする
            Call setFace(True)

            ' タスクトレイにアイコンを表示する
            NotifyIcon1.Icon = Me.Icon
            ' The tray icon is the only way back after the minimise menu hides the form.
            NotifyIcon1.Visible = True

            ' Twitterを初期化する
            Call initTwitter()

            ' 一定時間ごとに呟きを表示する
            m_timRefresh = New System.Windows.Forms.Timer()
            ' 1000 * 30 ms, so the first tweet appears 30 seconds after start unless an ear is
            ' clicked sooner.
            m_timRefresh.Interval = RefreshInterval
            m_timRefresh.Start()

        Catch ex As TwitterAPIException
            ' 認証時に失敗

            Dim strMsg As New System.Text.StringBuilder
            strMsg.AppendLine("初期化に失敗しました。")
            strMsg.AppendLine("Twitterの設定を確認してください。")
            strMsg.AppendLine()
            strMsg.AppendLine("【エラー内容】")
            ' The detail shown comes from the wrapped inner exception, not from ex.Message.
            strMsg.AppendLine(ex.InnerException.Message)

            System.Windows.Forms.MessageBox.Show(strMsg.ToString, "確認", _
                                                 Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)

            Call disposeApplication()

        Catch ex As System.Exception
            ' 起動時に異常終了した場合

            Dim strMsg As New System.Text.StringBuilder
            strMsg.AppendLine("初期化に失敗しました。")
            strMsg.AppendLine()
            strMsg.AppendLine("【エラー内容】")
            strMsg.AppendLine(ex.Message)

            System.Windows.Forms.MessageBox.Show(strMsg.ToString, "確認", _
                                                 Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)

            Call disposeApplication()

        End Try

    End Sub

#End Region

#Region "クリック時の動作"

    ''' <summary>
    ''' わんこの右耳をクリックしたとき
    ''' </summary>
    Private Sub mimiRight_Click() Handles mimiRight.Click

        ' クリック不可にする
        mimiRight.Enabled = False

        ' RT先に変更し、更新する
        m_channel.CurrentChannel = -1
        ' The right ear selects channel -1 and the left ear selects channel 0; GetNewTweet in
        ' reloadTwitter reads the selection. The ear stays disabled during the synchronous fetch,
        ' and DoEvents flushes clicks queued meanwhile before it is re-enabled.
        Call reloadTwitter()

        ' イベント発行
        Application.DoEvents()

        ' クリック可にする
        mimiRight.Enabled = True

    End Sub

    ''' <summary>
    ''' わんこの左耳をクリックされたとき
    ''' </summary>
    Private Sub mimiLeft_Click() Handles mimiLeft.Click

        ' クリック不可にする
        mimiLeft.Enabled = False

        ' RT元に変更し、更新する
        m_channel.CurrentChannel = 0
        ' Channel 0 is the first entry of Channels, which the fallback in initTwitter adds when
        ' the file can't be read.
        Call reloadTwitter()

        ' イベント発行
        Application.DoEvents()

        ' クリック可にする
        mimiLeft.Enabled = True

    End Sub

#End Region

#Region "Twitter関連の処理"

    ''' <summary>
    ''' 呟きを更新する
    ''' </summary>
    Private Sub reloadTwitter()

        ' Only TwitterAPIException is handled here; it shows a warning and leaves the current
        ' picture and labels as they were.
        Try

            ' 呟きを取得する
            Dim ts As TwitterVB2.TwitterStatus = m_channel.GetNewTweet

            ' No status means nothing to show, so the labels are hidden and the face image
            ' returns.
            If IsNothing(ts) Then
                ' 取得に失敗した場合は非表示にして終了する

                Call setFace(True)

                Return

            End If

            ' 呟き内容を発言を表示する
            lblText.Text = ts.Text
            lblUserName.Text = ts.User.Name
            ' Shows local time as a zero-padded, 24-hour stamp.
            lblDate.Text = Format$(ts.CreatedAtLocalTime, "yyyy/MM/dd HH:mm:ss")

            ' 顔を非表示にする
            Call setFace(False)

        Catch ex As TwitterAPIException

            Dim strMsg As New StringBuilder

            ' Like "404*" matches any status header starting with 404, and that case gets a
            ' message pointing at the left-ear user setting.
            If ex.Response.Headers("status") Like "404*" Then

                strMsg.AppendLine("エラーが発生しました。")
                strMsg.AppendLine("『左耳で受信するつぶやき』に設定されたユーザが見つからなかった可能性があります。")
                strMsg.AppendLine()
                strMsg.AppendLine("【エラー内容】")
                strMsg.AppendLine(ex.InnerException.Message)

            Else

                strMsg.AppendLine("エラーが発生しました。")
                strMsg.AppendLine()
                strMsg.AppendLine("【エラー内容】")
                strMsg.AppendLine(ex.InnerException.Message)

            End If

            ' A warning rather than an error; the application keeps running, and the next tick or
            ' click tries again.
            System.Windows.Forms.MessageBox.Show(strMsg.ToString, "確認", _
                                                 Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)

        End Try

    End Sub

    ''' <summary>
    ''' Twitterを初期化する
    ''' </summary>
    ''' <remarks>
    ''' Twitterを操作する処理を初期化する
    ''' </remarks>
    Private Sub initTwitter()

        ' 設定を初期化する
        m_channel = New ChannelCollection()

        ' m_channel is created before the Try so the Catch always has an instance to add the
        ' fallback channel to.
        Try

            ' 設定ファイルを読み込む
            Dim path As String = JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath)
            path &= "Channel.xml"

            ' The file lives next to the executable; a missing or malformed file lands in the
            ' Catch.
            Dim channel As ChannelCollection = DirectCast(XmlText.ReadXmlFie(GetType(ChannelCollection), path), ChannelCollection)

            ' m_channel is replaced only after a full read, so a failed read leaves the fresh
            ' instance for the fallback.
            m_channel = channel

        Catch ex As System.Exception

            ' エラーの場合は最低限の値を入れておく
            m_channel.Channels.Add(New ChannelCollection.Channel())

        End Try

        ' 操作に必要な初期化をする
        Dim api As New TwitterVB2.TwitterAPI

        ' XAuthを設定する
        Call twWanko.Config.SetXAuth(api, "W=A=N=K=O")

        ' Twitterをセットする
        m_channel.SetTwitter(api)

    End Sub

    ''' <summary>
    ''' アプリケーションを破棄する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub disposeApplication()

        ' タスクトレイのアイコンを非表示にする
        Me.NotifyIcon1.Visible = False

        ' アプリケーションを終了する
        End

    End Sub

#End Region

#Region "画像を切り替える"

    ''' <summary>
    ''' 顔の表示を有効にする
    ''' </summary>
    ''' <param name="isFace">表情を有効にする場合はTrue</param>
    ''' <remarks>
    ''' True時わんこ、False時からっぽを表示する
    ''' </remarks>
    Private Sub setFace(ByVal isFace As Boolean)

        ' ラベルを更新し表示する
        Me.lblDate.Visible = Not isFace
        ' The labels are visible exactly when the empty-face image is shown.
        Me.lblText.Visible = Not isFace
        Me.lblUserName.Visible = Not isFace

        Dim bmp As Bitmap

        ' DirectCast needs both source images to be Bitmaps. MakeTransparent changes that bitmap
        ' itself, so repeated calls simply reapply the key colour.
        If isFace Then
            ' 顔を表示する場合

            bmp = DirectCast(picWankoFace.Image, Bitmap)

        Else
            ' 顔を非表示にする場合

            bmp = DirectCast(picWankoNoFace.Image, Bitmap)

        End If

        ' 透過色を設定する
        bmp.MakeTransparent(transparentKeyColor)

        ' 背景色に指定する
        Me.BackgroundImage = bmp

    End Sub

#End Region

#Region "タスクトレイの右クリックメニュー"

    ''' <summary>
    ''' 終了ボタン押下時の処理
    ''' </summary>
    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        ' アプリケーションを終了する
        Call disposeApplication()
    End Sub

    ''' <summary>
    ''' 最小化ボタン押下時の処理
    ''' </summary>
    Private Sub 最小化ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 最小化ToolStripMenuItem.Click

        ' 非表示にする
        Me.Hide()

        ' 吹き出しを表示する
        NotifyIcon1.ShowBalloonTip(5000, "ついーとわんこ", "元の大きさに戻す時は、わんこの顔をダブルクリックしてください", ToolTipIcon.Info)

    End Sub

    ''' <summary>
    ''' 設定ボタン押下時の処理
    ''' </summary>
    Private Sub 設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 設定ToolStripMenuItem.Click

        ' 設定ダイアログを生成する
        Dim dlg As New frmConfig

        ' ダイアログを表示する
        Call dlg.ShowConfigDialog(m_channel)

        ' 設定を保存する
        Dim path As String = JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath)
        ' This is the same path initTwitter reads, so the saved settings load on the next start.
        path &= "Channel.xml"

        ' Written after the dialog returns, whatever the user did in it.
        XmlText.WriteXmlFile(m_channel, path)

    End Sub

    ''' <summary>
    ''' タイマー起動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub m_timRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_timRefresh.Tick

        ' Stopping the timer stops ticks from stacking up behind a slow fetch or an open message
        ' box, and the 30 seconds restart when the reload ends.
        Call m_timRefresh.Stop()

        ' 呟きを更新する
        Call reloadTwitter()

        Call m_timRefresh.Start()

    End Sub

#End Region

    ''' <summary>
    ''' タスクトレイのアイコンをダブルクリックした時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick

        ' 表示する
        Me.Show()

        ' 最前面に表示する
        Me.TopMost = True
        ' Turning TopMost on and then off brings the window to the front without keeping it above
        ' other windows.
        Me.TopMost = False

    End Sub

End Class
