''' <summary>
''' The 設定 dialog (frmSetting): its settings and the メニュー設定 tab, as the panel's menu opens it.
''' </summary>
Public Class SettingTests

    Private Function Listed(ByVal dlg As frmSetting) As String()
        ' Each list item's ToString gives the name the list shows.
        Return dlg.lsbMenu.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()
    End Function

    Private Function MenuTexts(ByVal panel As frmMain) As String()
        ' Texts of the panel's top-level context menu items, in menu order.
        Return panel.cmnu.MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text).ToArray()
    End Function

    ''' <summary>
    ''' Edits the selected entry as a user does: types into the boxes and leaves them.
    ''' </summary>
    Private Sub Edit(ByVal dlg As frmSetting, ByVal strName As String, ByVal strPath As String)
        dlg.txtMenuName.Text = strName
        dlg.txtMenuPath.Text = strPath
        ' Leaving the path box is what stores both boxes into the selected entry; without it the
        ' edit is lost.
        CallProtected(dlg.txtMenuPath, "OnLeave", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub Apply_StoresTheSettingsThatReopeningAndTheNextStartShow()
        Dim strFolder As String = NewFolder()
        Using panel As frmMain = StartPanel()
            Using dlg As New frmSetting
                dlg.Show()
                ' The scroll value is stored divided by ten, so 7 becomes "0.7".
                dlg.hsbOpacity.Value = 7
                dlg.chkSoundOn.Checked = True
                dlg.txtSoundPath1.Text = strFolder & "/boot.wav"
                dlg.txtSoundPath2.Text = strFolder & "/clock.wav"
                dlg.txtSoundPath3.Text = strFolder & "/alarm.wav"
                dlg.txtShcutImpPath.Text = strFolder
                dlg.mrcInfoTime.Value = 300
                dlg.cmbHotKey.SelectedItem = "B"c
                dlg.rdbAcVisible.Checked = True
                ' Applying stores the settings and updates the globals checked below at once.
                dlg.cmdHozon.PerformClick()
            End Using
            Assert.Equal("0.7", objXml.GetNodeValue("settings", "opacity", "value1"))
            ' blnSound and intInfoTime change without a restart; intInfoTime is a Short, so 300S.
            Assert.True(blnSound)
            Assert.Equal(300S, intInfoTime)
            Using dlg As New frmSetting
                dlg.Show()
                ' A reopened dialog must show every value just stored.
                Assert.Equal({"7", "True", strFolder & "/boot.wav", strFolder & "/clock.wav", strFolder & "/alarm.wav", strFolder, "300", "B", "True"}, _
                             {CStr(dlg.hsbOpacity.Value), CStr(dlg.chkSoundOn.Checked), dlg.txtSoundPath1.Text, dlg.txtSoundPath2.Text, dlg.txtSoundPath3.Text, _
                              dlg.txtShcutImpPath.Text, CStr(dlg.mrcInfoTime.Value), dlg.cmbHotKey.Text, CStr(dlg.rdbAcVisible.Checked)})
            End Using
        End Using
        Dim doc As New Xml.XmlDocument
        doc.Load(IO.Path.Combine(Application.StartupPath, c_strXmlName))
        ' Resetting the globals first proves that the next start reads them from the file.
        blnSound = False
        g_blnVisible = False
        ' The stored file's own items are written back, so the new panel starts from exactly what
        ' was applied.
        Using panel As frmMain = StartPanel(doc.DocumentElement.InnerXml)
            Assert.True(blnSound)
            Assert.Equal(300S, intInfoTime)
            Assert.True(g_blnVisible)
            Using dlg As New frmSetting
                dlg.Show()
                ' 無効 turns the hot key off and is stored as an empty value.
                dlg.cmbHotKey.SelectedItem = "無効"
                dlg.cmdHozon.PerformClick()
            End Using
            Assert.Equal("", objXml.GetNodeValue("settings", "hotkey", "value1"))
            ' The hot key action chosen earlier stays stored though the key is off.
            Assert.Equal("activevisible", objXml.GetNodeValue("settings", "hotkeyproc", "value1"))
        End Using
    End Sub

    <Fact>
    Public Sub MenuSettings_AddEditMoveDeleteAndApplyRebuildTheMenu()
        Using panel As frmMain = StartPanel(), dlg As New frmSetting
            dlg.Show()
            For Each strName As String In {"Ａ", "Ｂ", "Ｃ"}
                dlg.cmdMenuAdd.PerformClick()
                ' Add selects the new entry, so Edit fills it.
                Edit(dlg, strName, "/bin/" & strName)
            Next
            Assert.Equal({"Ａ", "Ｂ", "Ｃ"}, Listed(dlg))
            dlg.lsbMenu.SelectedIndex = 2
            ' Moving index 2 up swaps it with its neighbour: Ａ Ｂ Ｃ becomes Ａ Ｃ Ｂ.
            dlg.cmdMoveUp.PerformClick()
            Assert.Equal({"Ａ", "Ｃ", "Ｂ"}, Listed(dlg))
            dlg.lsbMenu.SelectedIndex = 0
            ' The selection follows the moved entry, so the next Edit renames Ａ, now at index 1.
            dlg.cmdMoveDown.PerformClick()
            Assert.Equal({"Ｃ", "Ａ", "Ｂ"}, Listed(dlg))
            Edit(dlg, "Ａ２", "/bin/a2")
            dlg.lsbMenu.SelectedIndex = 0
            ' Index 0 now holds Ｃ, which is deleted.
            dlg.cmdMenuDelete.PerformClick()
            Assert.Equal({"Ａ２", "Ｂ"}, Listed(dlg))
            dlg.cmdHozon.PerformClick()
            ' Paths are read back in sort order, matching the list.
            Assert.Equal({"/bin/a2", "/bin/Ｂ"}, objXml.GetKeyValueArray("shortcuts", "sort"))
            ' Stored entries come first, then an item with the text vbTab, then the fixed items.
            Assert.Equal({"Ａ２", "Ｂ", vbTab, "設定", "ＲＳＳリーダ", "スケジューラ", "終了"}, MenuTexts(panel))
            ' Before any entry is selected, a path left by the browse button is stored in none.
            Using dlg2 As New frmSetting
                dlg2.Show()
                dlg2.txtMenuPath.Text = "/bin/x"
                ' With no entry selected, leaving the browse button must not add or change an
                ' entry.
                CallProtected(dlg2.cmdMmenuPath, "OnLeave", EventArgs.Empty)
                Assert.Equal({"Ａ２", "Ｂ"}, Listed(dlg2))
            End Using
            ' Deleting the last entry selects the one before it.
            dlg.lsbMenu.SelectedIndex = 1
            ' Deleting index 1, the last entry, must leave index 0 selected, not none.
            dlg.cmdMenuDelete.PerformClick()
            Assert.Equal({"Ａ２"}, Listed(dlg))
            Assert.Equal(0, dlg.lsbMenu.SelectedIndex)
            dlg.cmdMenuAllDel.PerformClick()
            Assert.Empty(Listed(dlg))
            ' Applying an empty list clears the stored shortcuts and leaves only the fixed menu
            ' items.
            dlg.cmdHozon.PerformClick()
            Assert.Empty(objXml.GetKeyValueArray("shortcuts", "sort"))
            Assert.Equal({vbTab, "設定", "ＲＳＳリーダ", "スケジューラ", "終了"}, MenuTexts(panel))
        End Using
    End Sub

    <Fact>
    Public Sub MenuSettings_PasteAndImportAddFilesAndShortcuts()
        Dim strFolder As String = NewFolder()
        ' Contents do not matter; only names and extensions count here.
        For Each strFile As String In {"ツール.lnk", "エディタ.lnk", "読んで.txt"}
            IO.File.WriteAllText(IO.Path.Combine(strFolder, strFile), "")
        Next
        Using panel As frmMain = StartPanel(), dlg As New frmSetting
            dlg.Show()
            ' Folders and missing files on the clipboard are passed over.
            Clipboard.SetDataObject(New DataObject(DataFormats.FileDrop, New String() {strFolder & "/読んで.txt", strFolder, strFolder & "/無い.txt"}), True)
            ' Only the existing file of the three is added.
            dlg.cmdPaste.PerformClick()
            Assert.Equal(1, dlg.lsbMenu.Items.Count)
            ' EndsWith is used since the entry's name may hold the whole path rather than just the
            ' file name.
            Assert.EndsWith("読んで.txt", Listed(dlg)(0))
            dlg.txtShcutImpPath.Text = strFolder
            ' Importing adds only the .lnk files, each named without its extension, and not the
            ' text file.
            dlg.cmdImport.PerformClick()
            ' Sorted because the import order is not fixed.
            Assert.Equal({"エディタ", "ツール"}, Listed(dlg).Skip(1).OrderBy(Function(s) s))
            dlg.cmdHozon.PerformClick()
            ' Stored keys are full paths, shortcut files included.
            Assert.Equal({strFolder & "/エディタ.lnk", strFolder & "/ツール.lnk", strFolder & "/読んで.txt"}.OrderBy(Function(s) s), _
                         objXml.GetKeyValueArray("shortcuts", "sort").OrderBy(Function(s) s))
        End Using
    End Sub

    <Fact>
    Public Sub TwelveShortcuts_KeepTheirSortOrderInTheMenuAndMenuSettings()
        Dim strFolder As String = NewFolder()
        Dim strShortcuts As String = ""
        ' Bounds 0 to 11 give twelve names.
        Dim strNames(11) As String
        For i As Integer = 0 To 11
            strNames(i) = "entry" & i
            ' Each key is a script that writes its own number to ran; sort values 0 to 11 must
            ' keep numeric order, since a text sort would put "10" and "11" right after "1".
            strShortcuts &= Shortcut(Script(strFolder & "/tool" & i & ".sh", "echo " & i & " > " & strFolder & "/ran"), strNames(i), CStr(i))
        Next
        Using panel As frmMain = StartPanel(Categories(strShortcuts:=strShortcuts))
            Assert.Equal(strNames, MenuTexts(panel).Take(12))
            ' Item 9 must run tool9.sh, which writes 9 and a newline.
            panel.cmnu.MenuItems(9).PerformClick()
            Assert.True(WaitFor(Function() IO.File.Exists(strFolder & "/ran")))
            Assert.Equal("9" & vbLf, IO.File.ReadAllText(strFolder & "/ran"))
            Using dlg As New frmSetting
                dlg.Show()
                Assert.Equal(strNames, Listed(dlg))
                ' Applying unchanged must neither reorder the menu nor the stored sort values.
                dlg.cmdHozon.PerformClick()
            End Using
            Assert.Equal(strNames, MenuTexts(panel).Take(12))
            Using dlg As New frmSetting
                dlg.Show()
                Assert.Equal(strNames, Listed(dlg))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub MenuSettings_OpenHandsAnExistingFolderToTheOpener()
        Dim strFolder As String = NewFolder()
        FakeOpener(strFolder)
        ' The space checks that the folder reaches the opener as one argument.
        Dim strOpen As String = IO.Path.Combine(strFolder, "ショート カット")
        IO.Directory.CreateDirectory(strOpen)
        Using panel As frmMain = StartPanel(), dlg As New frmSetting
            dlg.Show()
            dlg.txtShcutImpPath.Text = strOpen & "/無い"
            ' A missing folder is refused with a message before anything is started.
            Assert.Equal({"エラー:フォルダが存在しません。"}, Answer(Sub() dlg.cmdOpen.PerformClick()))
            dlg.txtShcutImpPath.Text = strOpen
            dlg.cmdOpen.PerformClick()
            Assert.True(WaitFor(Function() IO.File.Exists(strFolder & "/opened")))
            ' The opener receives the folder path exactly, followed by echo's newline.
            Assert.Equal(strOpen & vbLf, IO.File.ReadAllText(strFolder & "/opened"))
        End Using
    End Sub

    <Fact>
    Public Sub MenuSettings_PasteOfAnEmptyClipboardAddsNothing()
        Using panel As frmMain = StartPanel(), dlg As New frmSetting
            dlg.Show()
            Clipboard.Clear()
            ' An empty clipboard must add nothing and raise nothing.
            dlg.cmdPaste.PerformClick()
            Assert.Empty(Listed(dlg))
            dlg.cmdMenuAdd.PerformClick()
            ' Add still works afterwards, starting with the default name New Menu Item.
            Assert.Equal({"New Menu Item"}, Listed(dlg))
        End Using
    End Sub
End Class
