Imports System.Xml

''' <summary>
''' The start of the program, its right-click menu, 終了, the hotkey and the sounds.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Starts MyPanel.exe from a copy in strFolder, as the README's start command does.
    ''' </summary>
    Private Function StartProgram(ByVal strFolder As String) As Process
        ' Copies every file in the test's startup folder whose name starts with "MyPanel.exe" or
        ' "System." into strFolder, so the copy runs from a folder of its own. The settings file
        ' then appears in that folder. File.Copy without overwrite throws if a target file already
        ' exists, so strFolder must be a fresh folder.
        For Each strFile As String In IO.Directory.GetFiles(Application.StartupPath)
            If IO.Path.GetFileName(strFile).StartsWith("MyPanel.exe") Or IO.Path.GetFileName(strFile).StartsWith("System.") Then
                IO.File.Copy(strFile, IO.Path.Combine(strFolder, IO.Path.GetFileName(strFile)))
            End If
        Next
        ' The program runs under mono with both output streams redirected. Redirection requires
        ' UseShellExecute to be False.
        Return Process.Start(New ProcessStartInfo("mono", IO.Path.Combine(strFolder, "MyPanel.exe")) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
    End Function

    ''' <summary>
    ''' Runs xdotool with the given arguments and returns its raw standard output; a search prints
    ''' one window id per line.
    ''' </summary>
    Private Function Xdotool(ByVal strArgs As String) As String
        ' Output is read to the end before WaitForExit, so xdotool is never left blocked on a full
        ' output pipe while this waits for it.
        Dim prc As Process = Process.Start(New ProcessStartInfo("xdotool", strArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim strOut As String = prc.StandardOutput.ReadToEnd()
        prc.WaitForExit()
        Return strOut
    End Function

    ''' <summary>
    ''' Waits for a visible panel window that was not there before and returns its id.
    ''' </summary>
    Private Function NewPanelWindow(ByVal strBefore As String) As String
        Dim strId As String = Nothing
        ' WaitFor, with a limit of 30, polls the function until it returns True. strId is captured
        ' by the function, so after the wait it holds the last id found, or Nothing if no new
        ' window appeared.
        WaitFor(Function()
                    ' Ids listed before the start are removed, so the first one left is the new
                    ' window. The name must be exactly "MyPanel" because of the ^ and $ anchors.
                    strId = Xdotool("search --onlyvisible --name ^MyPanel$").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Except(strBefore.Split(vbLf)).FirstOrDefault()
                    Return strId IsNot Nothing
                End Function, 30)
        Return strId
    End Function

    <Fact>
    Public Sub Start_CreatesTheSettingsFileAndShowsThePanel()
        Dim strFolder As String = NewFolder()
        ' Taken before the start so that panel windows of other running instances are not mistaken
        ' for this one.
        Dim strBefore As String = Xdotool("search --onlyvisible --name ^MyPanel$")
        Using prc As Process = StartProgram(strFolder)
            Try
                Assert.NotNull(NewPanelWindow(strBefore))
                Dim doc As New XmlDocument
                doc.Load(IO.Path.Combine(strFolder, c_strXmlName))
                ' The root must hold exactly these four categories in this order.
                Assert.Equal({"shortcuts", "settings", "schedule", "rss"}, doc.DocumentElement.ChildNodes.Cast(Of XmlNode)().Select(Function(n) n.Name))
            Finally
                ' Kill sits in Finally so the program is ended even when an assertion fails.
                prc.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Exit_EndsTheProgramAndSavesItsLocation()
        Dim strFolder As String = NewFolder()
        ' A location past the screen is reset to 10, 10 at the start, and 終了 saves that.
        IO.File.WriteAllText(IO.Path.Combine(strFolder, c_strXmlName), "<root>" & Categories(Setting("location", "5000").Replace("<value2></value2>", "<value2>5000</value2>")) & "</root>")
        Dim strBefore As String = Xdotool("search --onlyvisible --name ^MyPanel$")
        Using prc As Process = StartProgram(strFolder)
            Try
                Dim strId As String = NewPanelWindow(strBefore)
                ' Moves the pointer to 50, 25 inside the panel, right-clicks (button 3) to open
                ' the menu, and presses Up once. Up selects the bottom entry, 終了, the last entry
                ' in the order the menu test checks. Return then chooses it.
                Xdotool("mousemove --window " & strId & " 50 25 click 3 sleep 1 key Up sleep 0.5 key Return")
                ' WaitForExit takes milliseconds; it returns False if the program is still running
                ' after 10 seconds.
                Assert.True(prc.WaitForExit(10000))
            Finally
                If Not prc.HasExited Then prc.Kill()
            End Try
        End Using
        ' The file is read only after the exit, so the values are the ones 終了 wrote.
        Dim xml As New clsXml(IO.Path.Combine(strFolder, c_strXmlName))
        Assert.Equal("10", xml.GetNodeValue("settings", "location", "value1"))
        Assert.Equal("10", xml.GetNodeValue("settings", "location", "value2"))
    End Sub

    <Fact>
    Public Sub Start_PlaysTheBootSoundWhenSoundsAreOn()
        Dim strWav As String = IO.Path.Combine(NewFolder(), "boot.wav")
        ' An empty file is enough, because the sound is not played here; only the command text
        ' written to standard error is compared.
        IO.File.WriteAllText(strWav, "")
        Dim panel As frmMain = Nothing
        ' panel is assigned inside the lambda so it can be disposed after StandardError has
        ' captured what the start wrote.
        Dim strErr As String = StandardError(Sub() panel = StartPanel(Categories(Setting("soundswitch", "on") & Setting("bootsound", strWav))))
        panel.Dispose()
        Assert.Equal("play """ & strWav & """" & vbLf, strErr)
    End Sub

    <Fact>
    Public Sub PlaySound_SendsACommandOnlyWhenSoundsAreOnAndTheFileExists()
        Dim strWav As String = IO.Path.Combine(NewFolder(), "a.wav")
        IO.File.WriteAllText(strWav, "")
        ' blnSound is shared state. The three calls cover sounds off, sounds on with a missing
        ' file, and sounds on with an existing file; only the last writes a command.
        blnSound = False
        Assert.Equal("", StandardError(Sub() clsEtc.PlaySound(strWav)))
        blnSound = True
        Assert.Equal("", StandardError(Sub() clsEtc.PlaySound(strWav & ".missing")))
        Assert.Equal("play """ & strWav & """" & vbLf, StandardError(Sub() clsEtc.PlaySound(strWav)))
    End Sub

    ''' <summary>
    ''' The message goes straight to the protected WndProc, so no key is really pressed or
    ''' registered with the system. Keys.A is 65, giving an lParam of 2 Or 65 * 65536 = 4259842
    ''' (&amp;H410002).
    ''' </summary>
    Private Sub SendHotkey(ByVal panel As frmMain, ByVal key As Keys)
        ' WM_HOTKEY with Control (2) in the low word and the key in the high word.
        CallProtected(panel, "WndProc", Message.Create(panel.Handle, &H312, IntPtr.Zero, New IntPtr(2 Or CInt(key) * &H10000)))
    End Sub

    <Fact>
    Public Sub Hotkey_TogglesThePanelWithActiveVisible()
        ' With activevisible, the first press hides the panel that the start showed, and the
        ' second press shows it again.
        Using panel As frmMain = StartPanel(Categories(Setting("hotkey", "A") & Setting("hotkeyproc", "activevisible")))
            SendHotkey(panel, Keys.A)
            Assert.False(panel.Visible)
            SendHotkey(panel, Keys.A)
            Assert.True(panel.Visible)
            ' Only the registered letter matches.
            SendHotkey(panel, Keys.B)
            ' B changed nothing, so the panel is still shown from the second A.
            Assert.True(panel.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Hotkey_OnlyShowsThePanelWithActiveOnly()
        Using panel As frmMain = StartPanel(Categories(Setting("hotkey", "A") & Setting("hotkeyproc", "activeonly")))
            ' The panel is hidden first so that the first press has to show it. The second press
            ' must leave it shown rather than hide it.
            panel.Visible = False
            SendHotkey(panel, Keys.A)
            Assert.True(panel.Visible)
            SendHotkey(panel, Keys.A)
            Assert.True(panel.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Hotkey_IsNotRegisteredWhenSetToNoneOrToNoLetter()
        ' A value that is no letter gives no key, and the start goes on.
        Assert.Equal(0, GetHotKeyValue("1"))
        ' For both 無効 and a value with no letter, an A message changes nothing. timSc still being
        ' enabled shows that the start got past the hotkey step.
        For Each strKey As String In {"無効", "1"}
            Using panel As frmMain = StartPanel(Categories(Setting("hotkey", strKey) & Setting("hotkeyproc", "activevisible")))
                SendHotkey(panel, Keys.A)
                Assert.True(panel.Visible)
                Assert.True(panel.timSc.Enabled)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub Menu_ListsTheShortcutsThenTheFixedEntriesEachDrawnWithItsIcon()
        Using panel As frmMain = StartPanel(Categories(strShortcuts:=Shortcut("/bin/true", "ツール", "0")))
            ' The one shortcut comes first, then an entry whose text is a tab, then the four fixed
            ' entries.
            Assert.Equal({"ツール", vbTab, "設定", "ＲＳＳリーダ", "スケジューラ", "終了"}, panel.cmnu.MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))
            For Each item As MenuItem In panel.cmnu.MenuItems
                Using bmp As New Bitmap(200, 22), g As Graphics = Graphics.FromImage(bmp)
                    ' Each entry is drawn through the protected OnDrawItem into a 200×22 bitmap,
                    ' and pixel 10, 10, inside the icon column, is sampled. Index 1, the tab
                    ' entry, is drawn but not checked.
                    CallProtected(item, "OnDrawItem", New DrawItemEventArgs(g, SystemInformation.MenuFont, New Rectangle(0, 0, 200, 22), item.Index, DrawItemState.None))
                    If item.Index > 1 Then
                        ' The blank icon stands white on the gray icon column.
                        Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(10, 10).ToArgb())
                    ElseIf item.Index = 0 Then
                        ' The shell gives no icon for a shortcut here, so the column stays gray.
                        Assert.Equal(Color.LightGray.ToArgb(), bmp.GetPixel(10, 10).ToArgb())
                    End If
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Menu_AShortcutStartsItsProgramAndAMissingOneShowsItsMessage()
        Dim strFolder As String = NewFolder()
        ' The script creates the file "ran", so the program counts as started once that file
        ' appears. WaitFor polls for it, because the start does not wait for the script.
        Dim strProgram As String = Script(IO.Path.Combine(strFolder, "tool.sh"), "touch " & strFolder & "/ran")
        Dim strMissing As String = IO.Path.Combine(strFolder, "missing.sh")
        Using panel As frmMain = StartPanel(Categories(strShortcuts:=Shortcut(strProgram, "ツール", "0") & Shortcut(strMissing, "無い", "1")))
            panel.cmnu.MenuItems(0).PerformClick()
            Assert.True(WaitFor(Function() IO.File.Exists(strFolder & "/ran")))
            ' Answer returns the texts of the messages shown during the click. Exactly one message
            ' is expected, naming the missing path.
            Assert.Equal({"エラー:" & strMissing & "が見つかりません。"}, Answer(Sub() panel.cmnu.MenuItems(1).PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub Menu_TheFixedEntriesOpenTheirDialogs()
        ' With more than fifty shortcuts the menu lists the first fifty, and the fixed entries follow.
        For Each strShortcuts As String In {"", String.Concat(Enumerable.Range(0, 53).Select(Function(n) Shortcut("/bin/" & n, "項目" & n, CStr(n))))}
            ' Runs once with no shortcuts and once with 53 shortcuts.
            Using panel As frmMain = StartPanel(Categories(strShortcuts:=strShortcuts))
                Dim lstOpened As New List(Of String)
                ' Counting from the end finds 設定, ＲＳＳリーダ and スケジューラ however many shortcut entries
                ' come before them. Count - 1, 終了, is skipped because it ends the program.
                For i As Integer = panel.cmnu.MenuItems.Count - 4 To panel.cmnu.MenuItems.Count - 2
                    ' Each dialog that opens is recorded by name and closed with its cmdClose
                    ' button before the next entry is clicked.
                    Answer(Sub() panel.cmnu.MenuItems(i).PerformClick(), _
                           Sub(frm)
                               lstOpened.Add(frm.Name)
                               CType(frm.Controls.Find("cmdClose", True)(0), Button).PerformClick()
                           End Sub)
                Next
                Assert.Equal({"frmSetting", "frmRss", "frmSchedule"}, lstOpened)
                ' Closing the RSS reader must leave no RSS processing flagged as running.
                Assert.False(objRss.blnRssProcessing)
            End Using
        Next
    End Sub
End Class
