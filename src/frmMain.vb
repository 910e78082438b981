' The main window of a small desktop panel. On load it reads its settings from an XML file beside
' the executable, creating that file if it is missing, and may register a Ctrl hotkey. It also
' starts the schedule timer and shows a tray icon. WndProc catches the hotkey message to show or
' hide the form, and catches a title-bar right-click to open the context menu. One timer checks
' the schedule every minute and plays a sound on the hour. The other timer updates the headline
' label from objRss. The window position is written back to the XML on close and at session end.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Reflection

Public Class frmMain

    <Flags()> _
Private Enum KeyModifiers As Integer
        None = 0
        ''' <summary>
        ''' &amp;H2 is the Win32 MOD_CONTROL flag, so this value can be passed straight to the
        ''' native hotkey registration.
        ''' </summary>
        Control = &H2
    End Enum

    Private Const MOD_CONTROL As Byte = 2

    ''' <summary>
    ''' Both fields are filled by RegisterHotKey. lParam is later compared in WndProc to recognise
    ''' this form's own hotkey message.
    ''' </summary>
    Private id As Integer

    Private lParam As IntPtr

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        Const WM_HOTKEY = &H312      'ホットキーを認識する定数
        Const WM_NCRBUTTONDOWN = &HA4
        Const HTCAPTION = 2

        'タイトルバーを右クリックした場合
        If m.Msg = WM_NCRBUTTONDOWN And m.WParam.ToInt32 = HTCAPTION Then
            ' Returning here skips the base handler, so the default right-click behaviour of the
            ' title bar does not run.
            cmnu.Show(Me, Me.PointToClient(Cursor.Position))
            Return
        End If

        'ホットキーが押されたとき
        If m.Msg = WM_HOTKEY Then
            ' A WM_HOTKEY lParam holds the modifiers in its low word and the key in its high word.
            ' RegisterHotKey builds the stored value the same way, so equality means this is our
            ' hotkey.
            If m.LParam.Equals(lParam) Then
                ' With g_blnVisible set, the hotkey toggles the form by fading and hiding it.
                ' Otherwise it only ever shows and activates the form.
                If g_blnVisible Then
                    If Visible Then
                        OpacityShow(False, Me)
                        Visible = False
                    Else
                        Visible = True
                        Activate()
                    End If
                Else
                    Visible = True
                    Activate()
                End If
                Return
            End If
        End If

        MyBase.WndProc(m)

    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'パスを取得
        g_strStartPath = Application.StartupPath
        g_MainForm = Me
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        'XMLインスタンス生成
        objXml = New clsXml(g_strStartPath & "\" & c_strXmlName)

        ' On first run the settings file does not exist yet, so an empty one is created before any
        ' values are read.
        If Not System.IO.File.Exists(g_strStartPath & "\" & c_strXmlName) Then
            objXml.strXmlPath = g_strStartPath & "\" & c_strXmlName
            objXml.CreateXml()
        End If

        objRss = New clsRss()
        objRssLog = New clsLog(g_strStartPath & "\RssProc.log")

        clsObCmenu = New clsCmenu(cmnu)
        clsObCmenu.SetMenuList()

        Dim strHotkey As String
        strHotkey = objXml.GetNodeValue("settings", "hotkey", "value1")
        ' The hotkey is not registered when the setting is empty or set to 無効.
        If strHotkey <> "" And strHotkey <> "無効" Then
            RegisterHotKey(Me.Handle, GetHotKeyValue(strHotkey), KeyModifiers.Control, id, lParam)
        End If

        SetSttings()

        'マウスオーバー時
        AddHandler Me.Activated, AddressOf FormEnter
        'マウスが外れた時
        AddHandler Me.Deactivate, AddressOf FormLeave
        'セッション終了時
        AddHandler Microsoft.Win32.SystemEvents.SessionEnding, AddressOf SystemEvents_SessionEnding
        '時報の実行間隔を設定
        timSc.Interval = setInterval() * 1000
        'Timerスタート
        timSc.Enabled = True

        OpacityShow(True, Me)

        '保存アセンブリ選択
        Dim asmData As Assembly = Assembly.GetExecutingAssembly()
        'タスクトレイの生成
        ntficoTaskIcon = New NotifyIcon()
        'ミニアイコンの指定
        ntficoTaskIcon.Icon = _
           New System.Drawing.Icon(asmData.GetManifestResourceStream("MyPanel.icon2.ico"))
        'マウスオーバー時の表示
        ntficoTaskIcon.Text = "MyPanel起動中"
        'タスクトレイ表示
        ntficoTaskIcon.Visible = True

        clsEtc.PlaySound(objXml.GetNodeValue("settings", "bootsound", "value1"))

    End Sub

    Private Function RegisterHotKey(ByVal hWnd As IntPtr, ByVal key As Keys, ByVal modifier As KeyModifiers, ByRef id As Integer, ByRef lParam As IntPtr) As Boolean
        ' Example: Keys.F1 (&H70) with Control (2) gives id &H270 and lParam &H700002, which
        ' matches the layout Windows reports in WM_HOTKEY.
        id = CInt(key) Or CInt(modifier) * &H100
        lParam = New IntPtr(CInt(modifier) Or CInt(key) * &H10000)

        Return clsEtc.RegisterHotKey(hWnd, id, CInt(modifier), CInt(key)) <> 0
    End Function

    Private Sub timSc_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timSc.Tick
        timSc.Interval = 60000
        ScheduleCheck()

        ' Because the timer ticks once a minute, minute "00" marks the top of the hour, which is
        ' when the clock sound plays.
        If Format(Date.Now, "mm") = "00" Then
            clsEtc.PlaySound(objXml.GetNodeValue("settings", "clocksound", "value1"))
        End If

    End Sub


    Private Sub timInfoDisp_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timInfoDisp.Tick

        ' The interval is clamped to at least 50 ms and reapplied on every tick, so a new
        ' intInfoTime takes effect on the next tick.
        If intInfoTime < 50 Then
            intInfoTime = 50
        End If
        timInfoDisp.Interval = intInfoTime

        If objRss.blnRssProcessing Then
            lblInfo.Text = "読み込み中"
            Me.Text = objRss.GetTitle
        End If

        ' Headlines are shown only once loading has finished and objRss reports content. The
        ' current title and label text are handed to DispRss.
        If objRss.blnInfoExists And Not objRss.blnRssProcessing Then
            objRss.DispRss(Me.Text, lblInfo.Text)
        End If

    End Sub


    Private Sub FormEnter(sender As Object, e As EventArgs)
        OpacityShow(True, Me)
    End Sub

    Private Sub FormLeave(sender As Object, e As EventArgs)

        If Me.Visible Then
            OpacityShow(False, Me)
        End If

    End Sub

    Private Sub SetSttings()

        Me.Left = OrgCInt(objXml.GetNodeValue("settings", "location", "value1"))
        Me.Top = OrgCInt(objXml.GetNodeValue("settings", "location", "value2"))

        ' A saved position beyond the right or bottom edge of the primary screen falls back to
        ' (10,10).
        If Me.Left > Screen.PrimaryScreen.Bounds.Width Or Me.Top > Screen.PrimaryScreen.Bounds.Height Then
            Me.Left = 10
            Me.Top = 10
        End If

        Dim strTmp As String
        strTmp = objXml.GetNodeValue("settings", "opacity", "value1")

        ' An empty setting means fully opaque.
        If strTmp = "" Then
            strTmp = "1.0"
        End If

        Me.Opacity = CSng(strTmp)

        If objXml.GetNodeValue("settings", "soundswitch", "value1") = "on" Then
            blnSound = True
        Else
            blnSound = False
        End If

        Dim strInfoDispTime As String
        strInfoDispTime = objXml.GetNodeValue("settings", "InfoDispTime", "value1")

        ' For example, "30" or an empty value gives 50 ms, while "200" gives 200 ms.
        If strInfoDispTime = "" Or OrgCInt(strInfoDispTime) < 50 Then
            intInfoTime = 50
        Else
            intInfoTime = OrgCInt(strInfoDispTime)
        End If

        Dim strVisibleFlg As String
        strVisibleFlg = objXml.GetNodeValue("settings", "hotkeyproc", "value1")

        ' Any other value leaves g_blnVisible as it was.
        If strVisibleFlg = "activeonly" Then
            g_blnVisible = False
        ElseIf strVisibleFlg = "activevisible" Then
            g_blnVisible = True
        End If

    End Sub

    Private Sub lblInfo_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblInfo.MouseHover
        Me.Cursor = Cursors.Hand
        ' Pausing the rotation while hovering keeps the headline under the cursor in place so it
        ' can be clicked. MouseLeave restarts the timer.
        timInfoDisp.Enabled = False
    End Sub

    Private Sub lblInfo_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblInfo.MouseLeave
        Me.Cursor = Cursors.Arrow
        timInfoDisp.Enabled = True
    End Sub

    Private Sub lblInfo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblInfo.MouseDown
        Dim arrTmp() As String

        If e.Button = MouseButtons.Left Then
            Dim intStrLinkIndex As Short
            ' GetStrLink holds one link per line, and GetCurrentIndex picks the line for the
            ' headline on display. A value of -1 means no headline is selected.
            intStrLinkIndex = objRss.GetCurrentIndex

            If intStrLinkIndex <> -1 Then
                arrTmp = objRss.GetStrLink.Split(Chr(10))
                Try
                    Dim uriLink As System.Uri = Nothing
                    ' Only absolute http or https links are passed to the desktop's opener, since
                    ' Mono's shell execute finds no handler for a URL.
                    If System.Uri.TryCreate(arrTmp(intStrLinkIndex).Trim(), System.UriKind.Absolute, uriLink) AndAlso _
                        (uriLink.Scheme = System.Uri.UriSchemeHttp OrElse uriLink.Scheme = System.Uri.UriSchemeHttps) Then
                        System.Diagnostics.Process.Start("xdg-open", uriLink.AbsoluteUri)
                    Else
                        MsgBox("URLの取得に失敗しました。" & arrTmp(intStrLinkIndex), MsgBoxStyle.Information, "エラー")
                    End If
                Catch ex As Exception
                    ' A failure while starting the opener is reported the same way as a rejected
                    ' link.
                    MsgBox("URLの取得に失敗しました。" & arrTmp(intStrLinkIndex), MsgBoxStyle.Information, "エラー")
                End Try
            End If

        End If

    End Sub

    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' The arrow keys step between headlines while the feed reader is closed.
        If objRss.blnRssProcessing Then Exit Sub
        If e.KeyCode = Keys.Left Then
            objRss.PreviewRssTitle()
        ElseIf e.KeyCode = Keys.Right Then
            objRss.NextRssTitle()
        End If

    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        OpacityShow(False, Me)

        ' The position is saved before End, because End stops the process at once.
        objXml.InsUpSetItem("location", Me.Left, Me.Top)
        ' The tray icon is hidden explicitly so it does not stay in the tray after the process
        ' exits.
        ntficoTaskIcon.Visible = False

        End

    End Sub

    Private Sub SystemEvents_SessionEnding(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionEndingEventArgs)

        ' The same location item is also saved at logoff or shutdown.
        objXml.InsUpSetItem("location", Me.Left, Me.Top)

    End Sub

End Class
