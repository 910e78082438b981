''' <summary>
''' The rules of the settings file (clsXml) and of the RSS log (clsLog) that the jobs rest on.
''' </summary>
Public Class XmlLogTests

    ''' <summary>
    ''' A settings file under a temporary folder, created as the panel's start creates it.
    ''' </summary>
    Private Function NewSettings() As clsXml
        ' Each call gets a new folder, so tests never share a settings file.
        Dim strPath As String = IO.Path.Combine(NewFolder(), c_strXmlName)
        Dim xml As New clsXml(strPath)
        xml.strXmlPath = strPath
        xml.CreateXml()
        Return xml
    End Function

    <Fact>
    Public Sub GetNodeValue_ReadsAMissingCategoryKeyOrChildAsEmpty()
        Dim xml As clsXml = NewSettings()
        ' Value1 is 10 and value2 is 20. A missing category, key or child element each reads as an
        ' empty string rather than failing.
        xml.InsUpSetItem("location", "10", "20")
        Assert.Equal("20", xml.GetNodeValue("settings", "location", "value2"))
        Assert.Equal("", xml.GetNodeValue("nothing", "location", "value2"))
        Assert.Equal("", xml.GetNodeValue("settings", "nothing", "value2"))
        Assert.Equal("", xml.GetNodeValue("settings", "location", "nothing"))
    End Sub

    <Fact>
    Public Sub InsUp_ReplacesTheItemWithTheSameKey()
        Dim xml As clsXml = NewSettings()
        ' Settings items are keyed by name and shortcuts by path. A second insert with the same
        ' key replaces the first, so one item is left in each case.
        xml.InsUpSetItem("opacity", "0.5", "")
        xml.InsUpSetItem("opacity", "0.8", "")
        xml.InsUpSctItem("/bin/a", "Ａ", "0", "99")
        xml.InsUpSctItem("/bin/a", "Ａ２", "1", "99")
        Assert.Equal({"0.8"}, xml.GetNodeValueArrayOld("settings", "value1", ""))
        Assert.Equal({"Ａ２"}, xml.GetNodeValueArray("shortcuts", "text", "sort"))
    End Sub

    <Fact>
    Public Sub RemoveAllItem_KeepsTheCategory()
        Dim xml As clsXml = NewSettings()
        xml.InsUpScheduleItem("202612251200", "alarm", "会議", "", "1")
        ' Only the items are removed; the schedule category remains, so a later insert still
        ' succeeds.
        xml.RemoveAllItem("schedule")
        Assert.Empty(xml.GetKeyValueArray("schedule", ""))
        xml.InsUpScheduleItem("202612261200", "alarm", "昼食", "", "1")
        Assert.Equal({"202612261200"}, xml.GetKeyValueArray("schedule", ""))
    End Sub

    <Fact>
    Public Sub KeysAndValues_SortAlike()
        Dim xml As clsXml = NewSettings()
        ' Inserted in the order c, a, b with sort values 3, 1, 2. Read by "sort", both the keys
        ' and the titles come back as a, b, c, so index i of one array matches index i of the
        ' other.
        xml.InsUpRssItem("http://127.0.0.1/c", "title", "", "", "Ｃ", "", "3", "1", "0")
        xml.InsUpRssItem("http://127.0.0.1/a", "title", "", "", "Ａ", "", "1", "1", "0")
        xml.InsUpRssItem("http://127.0.0.1/b", "title", "", "", "Ｂ", "", "2", "1", "0")
        Assert.Equal({"http://127.0.0.1/a", "http://127.0.0.1/b", "http://127.0.0.1/c"}, xml.GetKeyValueArray("rss", "sort"))
        Assert.Equal({"Ａ", "Ｂ", "Ｃ"}, xml.GetNodeValueArray("rss", "title", "sort"))
        xml.InsUpScheduleItem("202612251200", "alarm", "後", "", "1")
        ' With no sort child given, the schedule is ordered by key, so the later-inserted
        ' 202612201000 comes first, and its title 先 leads.
        xml.InsUpScheduleItem("202612201000", "alarm", "先", "", "1")
        Assert.Equal({"202612201000", "202612251200"}, xml.GetKeyValueArray("schedule", ""))
        Assert.Equal({"先", "後"}, xml.GetNodeValueArrayOld("schedule", "title", ""))
    End Sub

    <Fact>
    Public Sub Sort_MovesEachKeyBackPastEveryGreaterKey()
        ' The keys are 1, 2, 0. 零 carries key 0, which is less than 1 and 2, so it moves back past
        ' both to the front.
        Assert.Equal({"零", "一", "二"}, Sort({"一", "二", "零"}, {"1", "2", "0"}))
    End Sub

    <Fact>
    Public Sub Log_WritesOneLineAWriteAndRotatesPastOneMebibyte()
        Dim strPath As String = IO.Path.Combine(NewFolder(), "RssProc.log")
        Dim log As New clsLog(strPath)
        ' Each write appends one line: time stamp, procedure name, level and message, separated by
        ' commas.
        log.write("GetRssInfo", "I", "一行目")
        log.write("ParseRss", "E", "二行目")
        Dim strLines() As String = IO.File.ReadAllLines(strPath)
        Assert.Equal(2, strLines.Length)
        Assert.Matches("^\d{4}/\d{2}/\d{2} \d{2}:\d{2}:\d{2},ParseRss,E,二行目$", strLines(1))
        ' Appending 1,048,576 bytes pushes the log past one mebibyte. The next write appends its
        ' line and then renames the file to ".old", leaving no current log. The write after that
        ' starts a new file holding one line.
        IO.File.AppendAllText(strPath, New String("x"c, 1048576))
        log.write("GetRssInfo", "I", "回転")
        Assert.False(IO.File.Exists(strPath))
        Assert.True(IO.File.ReadAllText(strPath & ".old").EndsWith(",GetRssInfo,I,回転" & vbCrLf))
        log.write("GetRssInfo", "I", "新しい")
        Assert.Single(IO.File.ReadAllLines(strPath))
    End Sub
End Class
