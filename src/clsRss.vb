''' <summary>
''' RSSクラス
''' </summary>
Public Class clsRss
    ''' <summary>
    ''' Per-feed settings from the rss XML node, index-aligned by feed; GetRssInfo fills them and
    ''' clears them after parsing.
    ''' </summary>
    Private strTitleBox() As String
    Private strGetInfoNodeBox() As String
    Private strGetCatBox() As String
    Private strCatNodeBox() As String
    Private strUrlBox() As String
    Private strSetBox() As String
    ''' <summary>
    ''' Width of the scrolling window in characters, and also the basis of the padding added by
    ''' SpacePlus.
    ''' </summary>
    Private Const intDispLength As Short = 12
    ''' <summary>
    ''' Index of the feed being shown; starting at the feed count makes the first search begin at
    ''' feed 0.
    ''' </summary>
    Private intCurrentRss As Short
    ''' <summary>
    ''' Scroll offset into strInfo, advanced by one after each window DispRss returns.
    ''' </summary>
    Private intInfoStrStart As Short
    Private strTitle As String
    ''' <summary>
    ''' Holds every headline of the current feed joined by vbLf; strLink holds their links joined
    ''' the same way, line for line.
    ''' </summary>
    Private strInfo As String = ""
    Private strLink As String
    ''' <summary>
    ''' blnParseing is True while ParseRss runs on its thread; GetRssInfo waits on it, and DispRss
    ''' does nothing while it is set.
    ''' </summary>
    Private blnProcessing As Boolean = False
    Private blnParseing As Boolean = False

    Public Sub New()
        intCurrentRss = objXml.GetNodeValueArray("rss", "title", "sort").Length
    End Sub

    ''' <summary>
    ''' Returns the title and a 12-character window of strInfo, then moves the window on by one
    ''' character; once the window passes the end, the next feed is loaded. The first call loads a
    ''' feed because strInfo starts empty (0 &gt; -1).
    ''' </summary>
    Public Sub DispRss(ByRef strRtnTitle As String, ByRef strRtnInfo As String)
        blnProcessing = True

        If Not blnParseing Then

            If intInfoStrStart > strInfo.Length - 1 Then
                intInfoStrStart = 0
                Call GetRssInfo()
            End If

            strRtnTitle = strTitle

            ' Line feeds become full-width spaces so the window shows one line.
            strRtnInfo = OrgSubString(strInfo, intInfoStrStart, intDispLength).Replace(vbLf, "　")
            intInfoStrStart = intInfoStrStart + 1

            blnProcessing = False

        End If

    End Sub

    ''' <summary>
    ''' Reloads the settings each time so XML changes take effect, picks the next enabled feed,
    ''' parses it on a separate thread and formats the result for scrolling.
    ''' </summary>
    Private Sub GetRssInfo()
        Dim objParseThread As New System.Threading.Thread(AddressOf ParseRss)
        Const C_MODULE_NAME As String = "GetRssInfo"
        Dim intTimeOut As Short
        Dim intCnt As Short
        Dim intNext As Short

        strTitle = "MyPanel"
        strInfo = ""
        intInfoStrStart = 0

        strTitleBox = objXml.GetNodeValueArray("rss", "title", "sort")
        strUrlBox = objXml.GetKeyValueArray("rss", "sort")
        strGetInfoNodeBox = objXml.GetNodeValueArray("rss", "getinfonode", "sort")
        strGetCatBox = objXml.GetNodeValueArray("rss", "getcat", "sort")
        strCatNodeBox = objXml.GetNodeValueArray("rss", "catnode", "sort")
        strSetBox = objXml.GetNodeValueArray("rss", "set", "sort")
        If strTitleBox IsNot Nothing Then
            If strTitleBox.Length = 0 Then Exit Sub

            ' The search starts after the current feed and wraps, and the first feed whose set
            ' value is "1" becomes current. For example, with four feeds, current 1 and flags
            ' 0,0,1,1, feed 2 is chosen.
            If intCurrentRss >= strTitleBox.Length - 1 Then
                intNext = 0
            Else
                intNext = intCurrentRss + 1
            End If
            Do While intNext <> intCurrentRss
                If strSetBox(intNext) = "1" Then
                    intCurrentRss = intNext
                    Exit Do
                End If
                intNext = intNext + 1
                If intNext > strTitleBox.Length - 1 Then intNext = 0
            Loop

            objRssLog.write(C_MODULE_NAME, "I", "読み込みRSS決定：[" & strTitleBox(intCurrentRss) & "]")
            strTitle = strTitleBox(intCurrentRss)

            blnParseing = True
            ' ParseRss reads the settings arrays, so they are cleared only after the wait below.
            objParseThread.Start()
            intTimeOut = 1000 'タイムアウト 1000 = 5秒
            intCnt = 0
            ' Polls every 5 ms up to 1000 times, about 5 seconds plus event time; during DoEvents,
            ' DispRss calls return at once because blnParseing is True.
            Do While blnParseing And intCnt < intTimeOut
                System.Threading.Thread.Sleep(5)
                System.Windows.Forms.Application.DoEvents()
                intCnt = intCnt + 1
            Loop
            If intCnt >= intTimeOut Then
                strInfo = "解析失敗。タイムアウトになりました。"
                objParseThread.Abort()
                blnParseing = False
                objRssLog.write(C_MODULE_NAME, "I", "タイムアウト")
            End If

            objParseThread = Nothing
        End If

        objRssLog.write(C_MODULE_NAME, "I", "情報取得が完了")

        ' Tags become single full-width spaces, padding is added at the start and after each line
        ' feed, and then half-width characters become full-width.
        If strInfo IsNot Nothing Then
            strInfo = TagReplace(strInfo, "　")
            strInfo = SpacePlus(strInfo, intDispLength)
            strInfo = StrConv(strInfo, VbStrConv.Wide)
        End If

        strTitleBox = Nothing
        strUrlBox = Nothing
        strGetInfoNodeBox = Nothing
        strGetCatBox = Nothing
        strCatNodeBox = Nothing
        strSetBox = Nothing

        objRssLog.write(C_MODULE_NAME, "I", "RSS設定情報読み込みモジュール完了")
    End Sub

    ''' <summary>
    ''' Reports only through strInfo, strLink and blnParseing, and sets blnParseing False before
    ''' each return so the wait in GetRssInfo ends.
    ''' </summary>
    Private Sub ParseRss()
        Const C_MODULE_NAME As String = "ParseRss"
        ' RSSを解析する
        objRssLog.write(C_MODULE_NAME, "I", "RSS解析モジュール開始")

        Dim objRssXml As New clsXml(strUrlBox(intCurrentRss))
        Dim strGetInfoTitle() As String
        Dim strGetCatTemp() As String
        Dim strLinkTemp() As String
        Dim cnt As Short

        If Not objRssXml.blnParsed() Then
            strInfo = "エラー：ＲＳＳの解析に失敗しました。"
            blnParseing = False
            Exit Sub
        End If

        objRssLog.write(C_MODULE_NAME, "I", "RSS解析（初期読み込み）完了")

        ' strGetCatはカテゴリ設定ではなく、カテゴリ名称の設定
        ' strCatNodeでカテゴリ名称が設定されているノードの名前を指定

        If strGetInfoNodeBox(intCurrentRss) = "" Or strGetInfoNodeBox(intCurrentRss) = "title" Then
            ' An empty or "title" setting takes item titles; any other value takes descriptions.
            strGetInfoTitle = objRssXml.GetNodeValueArray("", "title", "")
        Else
            strGetInfoTitle = objRssXml.GetNodeValueArray("", "description", "")
        End If

        If strGetInfoTitle Is Nothing Then
            strInfo = "取得情報はありませんでした。"
            blnParseing = False
            objRssLog.write(C_MODULE_NAME, "E", "取得情報なし")
            Exit Sub
        End If

        ' Line breaks inside an item become full-width spaces, so vbLf is left only as the
        ' separator between items.
        For cnt = 0 To strGetInfoTitle.Length - 1
            strGetInfoTitle(cnt) = strGetInfoTitle(cnt).Replace(vbCrLf, "　")
            strGetInfoTitle(cnt) = strGetInfoTitle(cnt).Replace(vbLf, "　")
        Next

        strLinkTemp = objRssXml.GetNodeValueArray("", "link", "")

        strInfo = ""
        strLink = ""
        ' With a category name set, only items whose value in the node named by strCatNodeBox
        ' equals that name are kept; the title, category and link arrays are paired by index.
        If strGetCatBox(intCurrentRss) <> "" Then
            strGetCatTemp = objRssXml.GetNodeValueArray("", strCatNodeBox(intCurrentRss), "")
            If strGetCatTemp IsNot Nothing Then
                For cnt = 0 To strGetInfoTitle.Length - 1
                    If strGetCatTemp(cnt) = strGetCatBox(intCurrentRss) Then
                        If strInfo <> "" Then strInfo = strInfo & vbLf
                        strInfo = strInfo & strGetInfoTitle(cnt)
                        If strLink <> "" Then strLink = strLink & vbLf
                        strLink = strLink & strLinkTemp(cnt)
                    End If
                Next
            End If

        Else
            For cnt = 0 To strGetInfoTitle.Length - 1
                If strInfo <> "" Then strInfo = strInfo & vbLf
                strInfo = strInfo & strGetInfoTitle(cnt)
                If strLink <> "" Then strLink = strLink & vbLf
                strLink = strLink & strLinkTemp(cnt)
            Next
        End If

        objRssLog.write(C_MODULE_NAME, "I", "表示情報取得:" & strInfo.Replace(vbLf, " "))

        If strInfo = "" Then strInfo = "取得した情報がありませんでした。"

        objRssLog.write(C_MODULE_NAME, "I", "RSS解析モジュール完了")

        strGetInfoTitle = Nothing
        strGetCatTemp = Nothing
        strLinkTemp = Nothing
        objRssXml = Nothing
        blnParseing = False

    End Sub

    ''' <summary>
    ''' Walks back counting line feeds and stops one character before the second, so the previous
    ''' headline scrolls in again from its padding; at offset 0 or at the last character nothing
    ''' moves.
    ''' </summary>
    Public Sub PreviewRssTitle()
        Dim intAnchor As Short = intInfoStrStart
        Dim intCount As Short = 0
        Dim strTemp() As Char
        If strInfo Is Nothing Then Exit Sub
        strTemp = strInfo.ToCharArray
        Do While intCount <= 1 And intAnchor > 0 And intAnchor < strTemp.Length - 1
            If strTemp(intAnchor) = vbLf Then
                intCount = intCount + 1
            End If
            intAnchor = intAnchor - 1
        Loop
        intInfoStrStart = intAnchor

    End Sub

    ''' <summary>
    ''' Moves the offset forward to the next line feed, so the next headline's padding follows at
    ''' once; at offset 0 the loop does not run.
    ''' </summary>
    Public Sub NextRssTitle()
        Dim intAnchor As Short = intInfoStrStart
        Dim strTemp() As Char
        If strInfo Is Nothing Then Exit Sub
        strTemp = strInfo.ToCharArray
        Do While intAnchor > 0 AndAlso intAnchor < strTemp.Length - 1 _
                            AndAlso strTemp(intAnchor) <> vbLf
            intAnchor = intAnchor + 1
        Loop
        intInfoStrStart = intAnchor

    End Sub

    ''' <summary>
    ''' Because the loop is inclusive, this adds intLength + 1 full-width spaces (13 for 12) at the
    ''' start and after every vbLf, so each headline enters the window after a blank gap.
    ''' </summary>
    Private Function SpacePlus(ByVal strValue As String, ByVal intLength As Short) As String
        ' 第一引数に対し、第二引数の長さ分の空白を追加する
        ' ただし、改行文字がある場合、その後ろに追加する
        Dim strSpace As String
        Dim intCnt As Short
        If strValue.Length <= 0 Then
            SpacePlus = ""
        Else
            For intCnt = 0 To intLength
                strSpace = strSpace & "　"
            Next
            strValue = strValue.Replace(vbLf, vbLf & strSpace)
            SpacePlus = strSpace & strValue

        End If
    End Function

    ''' <summary>
    ''' Clamps the substring to the end of the string: a 20-character string read from 15 with
    ''' length 12 gives 5 characters. intStart must not exceed the length, which DispRss ensures.
    ''' </summary>
    Private Function OrgSubString(ByVal strValue As String, _
                                  ByVal intStart As Short, _
                                  ByVal intLength As Short) As String
        ' 第一引数の文字列から、第二引数の値から、第三引数の値の要素数分切り出す
        ' 切り出し後の要素数が元の要素数を超える場合、超えないところまで切り出す
        If intStart + intLength > strValue.Length Then
            OrgSubString = strValue.Substring(intStart, strValue.Length - intStart)
        Else
            OrgSubString = strValue.Substring(intStart, intLength)
        End If
    End Function

    Private Function TagReplace(ByVal strValue As String, _
                                ByVal strReplace As String) As String
        ' strValueからタグを取り除く
        ' タグとして抜かれた部分はstrReplaceに置き換える
        Dim strTemp() As Char
        Dim strRtn As String = ""
        Dim blnTagFlg As Boolean = False
        Dim cnt As Short
        If strValue IsNot Nothing Then
            strTemp = strValue.ToCharArray
            For cnt = 0 To strTemp.Length - 1
                If strTemp(cnt) = "<" Then
                    blnTagFlg = True
                ElseIf strTemp(cnt) = ">" Then
                    blnTagFlg = False
                    strTemp(cnt) = strReplace
                End If
                If blnTagFlg = False Then strRtn = strRtn & strTemp(cnt).ToString 'タグの間の処理
            Next cnt
            strTemp = Nothing
            TagReplace = strRtn
        End If
    End Function

    Property GetTitle As String
        Get
            ' An unset or empty title falls back to "MyPanel".
            If strTitle = "" Then
                GetTitle = "MyPanel"
            Else
                GetTitle = strTitle
            End If
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' Counts line feeds from the start through the offset to give the zero-based index of the
    ''' shown headline, which matches the same line of GetStrLink; for example, an offset inside the
    ''' second headline gives 1. Returns -1 when strInfo is empty.
    ''' </summary>
    Property GetCurrentIndex As Short
        Get
            Dim strTemp() As Char
            Dim intLfCnt As Short = 0
            Dim cnt As Short

            strTemp = strInfo.ToCharArray
            If strTemp.Length = 0 Then Return -1

            For cnt = 0 To Math.Min(intInfoStrStart, strTemp.Length - 1)
                If strTemp(cnt) = vbLf Then intLfCnt = intLfCnt + 1
            Next
            Return intLfCnt
        End Get
        Set(ByVal value As Short)

        End Set
    End Property

    Property GetStrLink As String
        Get
            Return strLink
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    ''' <summary>
    ''' Re-reads the settings each time and is True when at least one feed's set value is "1".
    ''' </summary>
    Property blnInfoExists As Boolean
        Get
            Dim strSetBoxTemp() As String
            Dim blnSet As Boolean = False
            Dim cnt As Short
            strSetBoxTemp = objXml.GetNodeValueArray("rss", "set", "sort")
            If strSetBoxTemp Is Nothing Then Return False
            For cnt = 0 To strSetBoxTemp.Length - 1
                If strSetBoxTemp(cnt) = "1" Then blnSet = True
            Next

            Return blnSet
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Property blnRssProcessing As Boolean
        Get
            Return blnProcessing
        End Get
        Set(ByVal value As Boolean)
            blnProcessing = value
        End Set
    End Property

End Class
