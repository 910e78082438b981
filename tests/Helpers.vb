Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: the panel started in the runner's folder (a temporary one that tests/run makes),
''' settings items, files under a temporary folder, and answers to the windows that a job opens.
''' </summary>
Module Helpers

    Declare Function dup Lib "libc" (ByVal fd As Integer) As Integer
    Declare Function dup2 Lib "libc" (ByVal fd As Integer, ByVal fd2 As Integer) As Integer

    ''' <summary>
    ''' Starts the panel as Sub Main does, on a new settings file or on one that holds strItems.
    ''' </summary>
    Function StartPanel(Optional ByVal strItems As String = Nothing) As frmMain
        IO.File.Delete(IO.Path.Combine(Application.StartupPath, "RssProc.log"))
        IO.File.Delete(IO.Path.Combine(Application.StartupPath, c_strXmlName))
        If strItems IsNot Nothing Then
            IO.File.WriteAllText(IO.Path.Combine(Application.StartupPath, c_strXmlName), _
                "<?xml version=""1.0"" encoding=""utf-8""?><root>" & strItems & "</root>")
        End If
        Dim panel As New frmMain
        panel.Show()
        Return panel
    End Function

    Function Categories(Optional ByVal strSettings As String = "", Optional ByVal strRss As String = "", _
                        Optional ByVal strSchedule As String = "", Optional ByVal strShortcuts As String = "") As String
        Return "<shortcuts>" & strShortcuts & "</shortcuts><settings>" & strSettings & "</settings><schedule>" & _
            strSchedule & "</schedule><rss>" & strRss & "</rss>"
    End Function

    Function Setting(ByVal strKey As String, ByVal strValue As String) As String
        Return "<item key=""" & strKey & """><value1>" & strValue & "</value1><value2></value2></item>"
    End Function

    Function Shortcut(ByVal strPath As String, ByVal strText As String, ByVal strSort As String) As String
        Return "<item key=""" & strPath & """><text>" & strText & "</text><sort>" & strSort & "</sort><frequency>99</frequency></item>"
    End Function

    Function ScheduleItem(ByVal strKey As String, ByVal strType As String, ByVal strTitle As String, ByVal strPath As String, _
                          Optional ByVal strSet As String = "1") As String
        Return "<item key=""" & strKey & """><type>" & strType & "</type><title>" & strTitle & "</title><exepath>" & _
            strPath & "</exepath><set>" & strSet & "</set></item>"
    End Function

    Function Feed(ByVal strUrl As String, ByVal strTitle As String, ByVal strSort As String, ByVal strSet As String, _
                  Optional ByVal strGetCat As String = "", Optional ByVal strCatNode As String = "") As String
        Return "<item key=""" & strUrl & """><getinfonode>title</getinfonode><getcat>" & strGetCat & "</getcat><catnode>" & _
            strCatNode & "</catnode><title>" & strTitle & "</title><group></group><sort>" & strSort & "</sort><set>" & _
            strSet & "</set><status>0</status></item>"
    End Function

    ''' <summary>
    ''' Writes an RSS file whose items are given as title, link and subject, one triple after another.
    ''' </summary>
    Function FeedFile(ByVal strTitle As String, ByVal ParamArray strItems() As String) As String
        Dim strBody As String = ""
        For i As Integer = 0 To strItems.Length - 1 Step 3
            strBody &= "<item><title>" & strItems(i) & "</title><link>" & strItems(i + 1) & "</link><dc:subject>" & _
                strItems(i + 2) & "</dc:subject></item>"
        Next
        Dim strPath As String = IO.Path.Combine(NewFolder(), "feed.xml")
        IO.File.WriteAllText(strPath, "<?xml version=""1.0"" encoding=""utf-8""?><rss version=""2.0"" " & _
            "xmlns:dc=""http://purl.org/dc/elements/1.1/""><channel><title>" & strTitle & "</title>" & strBody & "</channel></rss>")
        Return strPath
    End Function

    Function NewFolder() As String
        Dim strPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "MyPanelTest", IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(strPath)
        Return strPath
    End Function

    ''' <summary>
    ''' Writes an executable shell script with strBody at strPath.
    ''' </summary>
    Function Script(ByVal strPath As String, ByVal strBody As String) As String
        IO.File.WriteAllText(strPath, "#!/bin/sh" & vbLf & strBody & vbLf)
        Process.Start("chmod", "+x " & strPath).WaitForExit()
        Return strPath
    End Function

    ''' <summary>
    ''' Puts a fake xdg-open first on PATH, which writes what it is handed to strFolder/opened.
    ''' </summary>
    Sub FakeOpener(ByVal strFolder As String)
        Script(IO.Path.Combine(strFolder, "xdg-open"), "echo ""$1"" > " & strFolder & "/opened")
        Environment.SetEnvironmentVariable("PATH", strFolder & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal intSeconds As Integer = 10) As Boolean
        Dim dtmEnd As Date = Now.AddSeconds(intSeconds)
        Do Until condition()
            If Now > dtmEnd Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Calls a protected member, such as OnLeave or WndProc, as the window system would.
    ''' </summary>
    Sub CallProtected(ByVal obj As Object, ByVal strName As String, ByVal ParamArray args() As Object)
        Dim t As Type = obj.GetType()
        Do While t.GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly) Is Nothing
            t = t.BaseType
        Loop
        t.GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).Invoke(obj, args)
    End Sub

    ''' <summary>
    ''' Runs job while a timer answers each modal window that it opens: a message box is closed and
    ''' its caption and text are returned; any other window is handed to handler, which closes it.
    ''' </summary>
    Function Answer(ByVal job As Action, Optional ByVal handler As Action(Of Form) = Nothing) As List(Of String)
        Dim lstTexts As New List(Of String)
        Dim lstSeen As New List(Of Form)
        Dim tim As New Timer With {.Interval = 100}
        AddHandler tim.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                     If frm.Modal AndAlso Not lstSeen.Contains(frm) Then
                                         lstSeen.Add(frm)
                                         Dim fld As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                         If fld IsNot Nothing Then
                                             lstTexts.Add(frm.Text & ":" & CStr(fld.GetValue(frm)))
                                             frm.Close()
                                         Else
                                             handler(frm)
                                         End If
                                     End If
                                 Next
                             End Sub
        tim.Start()
        Try
            job()
        Finally
            tim.Dispose()
        End Try
        Return lstTexts
    End Function

    ''' <summary>
    ''' Returns what job writes to the process's standard error, where the sound stand-in writes.
    ''' </summary>
    Function StandardError(ByVal job As Action) As String
        Dim strPath As String = IO.Path.Combine(NewFolder(), "stderr")
        Using fs As New IO.FileStream(strPath, IO.FileMode.Create)
            Dim intSaved As Integer = dup(2)
            dup2(fs.SafeFileHandle.DangerousGetHandle().ToInt32(), 2)
            Try
                job()
            Finally
                dup2(intSaved, 2)
            End Try
        End Using
        Return IO.File.ReadAllText(strPath)
    End Function
End Module
