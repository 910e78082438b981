''' <summary>
''' The panel's RSS ticker (clsRss as frmMain joins it) and the feed reader dialog (frmRss).
''' </summary>
Public Class RssTests

    ''' <summary>
    ''' Starts the panel on these feeds with its own ticker timer stopped, so the test steps it.
    ''' </summary>
    Private Function StartTicker(ByVal strFeeds As String) As frmMain
        ' Categories always emits all four category elements, so the panel starts with empty
        ' shortcuts, settings and schedule and only these feeds.
        Dim panel As frmMain = StartPanel(Categories(strRss:=strFeeds))
        ' objRss is shared module state; with the panel's timer off, no view is taken between the
        ' test's own DispRss calls, so the step counts below stay exact.
        panel.timInfoDisp.Enabled = False
        Return panel
    End Function

    ''' <summary>
    ''' Steps the ticker intSteps times; returns the first character of each view, which spells
    ''' out the text shown, and the titles shown, each change once.
    ''' </summary>
    Private Function Tick(ByVal intSteps As Integer, Optional ByRef lstTitles As List(Of String) = Nothing) As String
        Dim strText As String = ""
        Dim strTitle As String = "", strInfo As String = ""
        ' The list is replaced on each call; when the caller omits the argument, the new list is
        ' simply dropped.
        lstTitles = New List(Of String)
        For i As Integer = 1 To intSteps
            ' Each call fills both ByRef strings with the next view and moves objRss on, so the
            ' order of calls here is the order the ticker shows.
            objRss.DispRss(strTitle, strInfo)
            ' A title is added only when it differs from the last one, so views titled 一, 一, 二, 一
            ' give 一, 二, 一: a feed shown again later counts again.
            If lstTitles.Count = 0 OrElse lstTitles.Last() <> strTitle Then lstTitles.Add(strTitle)
            ' An empty view would make Substring throw, so every view must hold a character;
            ' joining first characters spells the text only while successive views start one
            ' character apart.
            strText &= strInfo.Substring(0, 1)
        Next
        Return strText
    End Function

    <Fact>
    Public Sub Ticker_ShowsEachFeedThatIsOnInTurn()
        ' FeedFile takes the channel title, then title, link and subject per item; an empty
        ' subject leaves dc:subject empty.
        Dim strOne As String = FeedFile("一", "一の見出し", "http://127.0.0.1/1", "")
        Dim strTwo As String = FeedFile("二", "二の見出し", "http://127.0.0.1/2", "")
        Dim strOff As String = FeedFile("三", "三の見出し", "http://127.0.0.1/3", "")
        ' Sort values 1, 2 and 3 fix the order; the third feed's set is "0", so it must never be
        ' shown.
        Using panel As frmMain = StartTicker(Feed(strOne, "一", "1", "1") & Feed(strTwo, "二", "2", "1") & Feed(strOff, "三", "3", "0"))
            Dim lstTitles As List(Of String) = Nothing
            ' A hundred steps are enough to scroll both headlines and return to the first feed at
            ' least once.
            Dim strText As String = Tick(100, lstTitles)
            ' The first four titles must alternate, which proves the turn follows sort order and
            ' passes over the feed that is off.
            Assert.Equal({"一", "二", "一", "二"}, lstTitles.Take(4))
            Assert.Contains("一の見出し", strText)
            Assert.Contains("二の見出し", strText)
            Assert.DoesNotContain("三の見出し", strText)
        End Using
    End Sub

    <Fact>
    Public Sub Ticker_KeepsOnlyTheHeadlinesOfTheChosenCategoryEachWithItsLink()
        ' Three items, two of which share the subject 政治, so the filter must keep two and drop
        ' one.
        Dim strFeed As String = FeedFile("ニュース", "政治の話", "http://127.0.0.1/a", "政治", "経済の話", "http://127.0.0.1/b", "経済", _
                                         "政治の続き", "http://127.0.0.1/c", "政治")
        ' The last two arguments fill getcat and catnode: items are kept only when their
        ' dc:subject node holds 政治.
        Using panel As frmMain = StartTicker(Feed(strFeed, "ニュース", "1", "1", "政治", "dc:subject"))
            Dim strText As String = Tick(60)
            Assert.Contains("政治の話", strText)
            Assert.Contains("政治の続き", strText)
            Assert.DoesNotContain("経済の話", strText)
            ' GetStrLink joins the kept links with vbLf in feed order, so the middle item's link b
            ' must be missing.
            Assert.Equal("http://127.0.0.1/a" & vbLf & "http://127.0.0.1/c", objRss.GetStrLink)
        End Using
    End Sub

    <Fact>
    Public Sub Ticker_ShowsAnErrorForAFeedThatCannotBeRead()
        ' The file lies in a fresh empty folder and is never written, so reading the feed fails.
        Using panel As frmMain = StartTicker(Feed(IO.Path.Combine(NewFolder(), "none.xml"), "無い", "1", "1"))
            ' The error is shown as ticker text, so it appears among the first characters of the
            ' views within forty steps.
            Assert.Contains("エラー：ＲＳＳの解析に失敗しました。", Tick(40))
        End Using
    End Sub

    <Fact>
    Public Sub Click_HandsTheLinkOfTheCurrentHeadlineToTheOpener()
        Dim strFolder As String = NewFolder()
        ' The asserts hold only if the panel starts a program named xdg-open through PATH; this
        ' one writes its first argument and a newline to opened.
        FakeOpener(strFolder)
        Dim strFeed As String = FeedFile("ニュース", "一つ目", "http://127.0.0.1/a", "", "二つ目", "http://127.0.0.1/b", "")
        Using panel As frmMain = StartTicker(Feed(strFeed, "ニュース", "1", "1"))
            Dim strTitle As String = "", strInfo As String = ""
            ' Stepping until GetCurrentIndex reaches 1 puts the second headline, with link b, in
            ' view.
            Do
                objRss.DispRss(strTitle, strInfo)
            Loop Until objRss.GetCurrentIndex = 1
            ' A left button press at 5,5 on the label, raised directly as the window system would
            ' raise it.
            CallProtected(panel.lblInfo, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            ' The opener runs as a separate process, so the file appears only after a while;
            ' WaitFor pumps messages meanwhile.
            Assert.True(WaitFor(Function() IO.File.Exists(strFolder & "/opened")))
            Assert.Equal("http://127.0.0.1/b" & vbLf, IO.File.ReadAllText(strFolder & "/opened"))
            ' Once the last window of the text has been shown, a click still opens the last link.
            IO.File.Delete(strFolder & "/opened")
            ' Views shrink at the end of the text until one character is left; that last window is
            ' where the current headline could be lost.
            Do
                objRss.DispRss(strTitle, strInfo)
            Loop Until strInfo.Length = 1
            ' The click at the text's end must still open link b, not fail or move to another
            ' headline.
            CallProtected(panel.lblInfo, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Assert.True(WaitFor(Function() IO.File.Exists(strFolder & "/opened")))
            Assert.Equal("http://127.0.0.1/b" & vbLf, IO.File.ReadAllText(strFolder & "/opened"))
        End Using
    End Sub

    <Fact>
    Public Sub ArrowKeys_StepBetweenHeadlinesWhileTheReaderIsClosed()
        Dim strFeed As String = FeedFile("ニュース", "一つ目", "http://127.0.0.1/a", "", "二つ目", "http://127.0.0.1/b", "")
        Using panel As frmMain = StartTicker(Feed(strFeed, "ニュース", "1", "1"))
            ' Three steps still lie within the first headline, so the current index stays 0.
            Tick(3)
            Assert.Equal(0, objRss.GetCurrentIndex)
            ' Right moves to the next headline at once, without stepping the ticker.
            CallProtected(panel, "OnKeyDown", New KeyEventArgs(Keys.Right))
            Assert.Equal(1, objRss.GetCurrentIndex)
            ' One step between the keys checks that the index survives the ticker moving on.
            Tick(1)
            CallProtected(panel, "OnKeyDown", New KeyEventArgs(Keys.Left))
            Assert.Equal(0, objRss.GetCurrentIndex)
            ' With blnRssProcessing set, the arrow keys must leave the index alone, as the next
            ' assert shows.
            objRss.blnRssProcessing = True
            CallProtected(panel, "OnKeyDown", New KeyEventArgs(Keys.Right))
            Assert.Equal(0, objRss.GetCurrentIndex)
        End Using
    End Sub
End Class

''' <summary>
''' The ＲＳＳリーダ dialog, opened as the right-click menu opens it, on the panel's settings.
''' </summary>
Public Class RssReaderTests

    ''' <summary>
    ''' Joins the first two columns of each row; in sort mode these are the sort number and the
    ''' title, as in "1 Ａ".
    ''' </summary>
    Private Function Rows(ByVal dlg As frmRss) As String()
        Return dlg.lsvRss.Items.Cast(Of ListViewItem)().Select(Function(r) r.SubItems(0).Text & " " & r.SubItems(1).Text).ToArray()
    End Function

    <Fact>
    Public Sub Reader_AddParseAndApplyWriteTheFeed()
        ' Two items whose subjects 政治 and 経済 become the category choices.
        Dim strFeed As String = FeedFile("ニュース", "政治の話", "http://127.0.0.1/a", "政治", "経済の話", "http://127.0.0.1/b", "経済")
        ' With no items, StartPanel deletes the settings file, so objXml starts without feeds; the
        ' dialog is disposed before the panel.
        Using panel As frmMain = StartPanel(), dlg As New frmRss
            dlg.Show()
            ' A new entry is added first, so the fields below fill it rather than nothing.
            dlg.cmdAdd.PerformClick()
            dlg.txtUrl.Text = strFeed
            dlg.cmdParse.PerformClick()
            Assert.Equal("ニュース", dlg.txtTitle.Text)
            ' Only タイトル is offered, because these items carry no description node.
            Assert.Equal({"タイトル"}, dlg.cmbGetInfo.Items.Cast(Of String)())
            ' A leading empty choice, then the categories not in file order: 政治 comes first in the
            ' file but last here.
            Assert.Equal({"", "経済", "政治"}, dlg.cmbCategory.Items.Cast(Of String)())
            ' The label names the node the categories were read from, which is later stored as
            ' catnode.
            Assert.Equal("dc:subject", dlg.lblCatName.Text)
            dlg.cmbCategory.SelectedItem = "政治"
            dlg.cmbGroup.Text = "国内"
            ' Applying writes the entry into the rss category of the settings.
            dlg.cmdReg.PerformClick()
            ' Titles are read back ordered by the sort node; a single feed gets sort 1.
            Assert.Equal({"ニュース"}, objXml.GetNodeValueArray("rss", "title", "sort"))
            Assert.Equal({strFeed}, objXml.GetKeyValueArray("rss", "sort"))
            ' Each pair is a node name and its stored value; タイトル is stored as title and the typed
            ' group 国内 is kept.
            For Each pair In {({"getinfonode", "title"}), ({"getcat", "政治"}), ({"catnode", "dc:subject"}), ({"group", "国内"}), ({"sort", "1"}), ({"set", "1"})}
                Assert.Equal(pair(1), objXml.GetNodeValue("rss", strFeed, pair(0)))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Reader_ParseOffersBodyAndTheCategoryNode()
        Dim strFeed As String = IO.Path.Combine(NewFolder(), "feed.xml")
        ' Written by hand: no declaration, a title holding a line break, and an item with
        ' description and category nodes.
        IO.File.WriteAllText(strFeed, "<rss><channel><title>ブログ" & vbLf & "日記帳</title><item><title>記事</title><description>本文</description>" & _
                             "<category>日記</category></item></channel></rss>")
        Using panel As frmMain = StartPanel(), dlg As New frmRss
            dlg.Show()
            dlg.cmdAdd.PerformClick()
            dlg.txtUrl.Text = strFeed
            dlg.cmdParse.PerformClick()
            ' A title of two lines is taken whole.
            Assert.Equal("ブログ" & vbLf & "日記帳", dlg.txtTitle.Text)
            ' 本文 is offered because the item has a description node.
            Assert.Equal({"タイトル", "本文"}, dlg.cmbGetInfo.Items.Cast(Of String)())
            Assert.Equal({"", "日記"}, dlg.cmbCategory.Items.Cast(Of String)())
            ' A plain category node is found as well as dc:subject.
            Assert.Equal("category", dlg.lblCatName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Reader_GroupsSortsMovesEditsAndDeletesFeeds()
        ' Replace puts Ａ and Ｃ into group 国内; Ｂ has no group and Ｃ is set off.
        Using panel As frmMain = StartPanel(Categories(strRss:=Feed("http://127.0.0.1/a", "Ａ", "1", "1").Replace("<group></group>", "<group>国内</group>") & _
                                                       Feed("http://127.0.0.1/b", "Ｂ", "2", "1") & _
                                                       Feed("http://127.0.0.1/c", "Ｃ", "3", "0").Replace("<group></group>", "<group>国内</group>"))), _
              dlg As New frmRss
            dlg.Show()
            ' Renders each top node with its children in brackets, so a feed without a group shows
            ' as a top node with empty brackets.
            Dim tree = Function() String.Join(" ", dlg.trvRss.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text & "(" & String.Join(",", n.Nodes.Cast(Of TreeNode)().Select(Function(c) c.Text)) & ")"))
            Assert.Equal("国内(Ａ,Ｃ) Ｂ()", tree())
            ' Selecting Ａ loads its fields, so the group typed next belongs to Ａ.
            dlg.trvRss.SelectedNode = dlg.trvRss.Nodes(0).Nodes(0)
            dlg.cmbGroup.Text = "海外"
            ' Moving the selection away is what commits the group; Ａ then leaves 国内 for a new
            ' group 海外 at the end of the tree.
            dlg.trvRss.SelectedNode = dlg.trvRss.Nodes(1)
            Assert.Equal("国内(Ｃ) Ｂ() 海外(Ａ)", tree())
            ' Sort mode lists every feed, set on or off, by its sort number.
            dlg.rdbSortMode.Checked = True
            Assert.Equal({"1 Ａ", "2 Ｂ", "3 Ｃ"}, Rows(dlg))

            dlg.lsvRss.Items(0).Selected = True
            ' The renamed title is committed when Ｃ's row is selected next, then Ｃ is deleted.
            dlg.txtTitle.Text = "Ａ２"
            dlg.lsvRss.Items(2).Selected = True
            dlg.cmdDelete.PerformClick()
            Assert.Equal({"1 Ａ２", "2 Ｂ"}, Rows(dlg))
            ' Group 国内 disappears from the tree once its last feed, Ｃ, is deleted.
            Assert.Equal("Ｂ() 海外(Ａ２)", tree())

            dlg.lsvRss.Items(1).Selected = True
            ' The selection follows the moved row, so the next button acts on Ａ２ again.
            dlg.cmdUpper.PerformClick()
            Assert.Equal({"1 Ｂ", "2 Ａ２"}, Rows(dlg))
            dlg.cmdUnder.PerformClick()
            Assert.Equal({"1 Ａ２", "2 Ｂ"}, Rows(dlg))
            ' Moving Ａ２ up once more leaves Ｂ first for the apply below.
            dlg.cmdUpper.PerformClick()

            dlg.cmdReg.PerformClick()
            ' Keys are read in the new sort order, so Ｂ's URL comes first.
            Assert.Equal({"http://127.0.0.1/b", "http://127.0.0.1/a"}, objXml.GetKeyValueArray("rss", "sort"))
            Assert.Equal({"Ｂ", "Ａ２"}, objXml.GetNodeValueArray("rss", "title", "sort"))
            ' Ｂ never had a group, so its group node is stored empty.
            Assert.Equal({"", "海外"}, objXml.GetNodeValueArray("rss", "group", "sort"))
        End Using
    End Sub

    <Fact>
    Public Sub Reader_RefusesAnEmptyTitleOrUrl()
        Using panel As frmMain = StartPanel(), dlg As New frmRss
            dlg.Show()
            dlg.cmdAdd.PerformClick()
            ' Answer closes the message box and returns its caption and text joined by a colon.
            Assert.Equal({"入力エラー:タイトルは必須です"}, Answer(Sub() dlg.cmdReg.PerformClick()))
            dlg.txtTitle.Text = "ニュース"
            Assert.Equal({"入力エラー:URLは必須です"}, Answer(Sub() dlg.cmdReg.PerformClick()))
            ' Neither refused apply wrote a feed.
            Assert.Empty(objXml.GetKeyValueArray("rss", "sort"))
        End Using
    End Sub
End Class
