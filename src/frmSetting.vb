''' <summary>
''' Edits the application's settings in a dialog. On load it reads each value from objXml's
''' "settings" node into the controls, and cmdHozon_Click writes them back and also pushes some of
''' them into shared globals such as g_MainForm.Opacity, blnSound, intInfoTime and g_blnVisible. The
''' shortcut menu list is edited through clsListbox, which wraps lsbMenu, while intSelectIndex
''' remembers the current row for the add, delete, move and edit handlers. Several buttons share one
''' handler that dispatches on the sender's Name, so a renamed button matches no Case and does
''' nothing.
''' </summary>
Public Class frmSetting

    Dim clsListbox As clsMenuListbox
    ''' <summary>
    ''' Row of lsbMenu last selected; -1 means nothing has been selected yet, and the Leave and move
    ''' handlers test for that before acting.
    ''' </summary>
    Dim intSelectIndex As Short = -1

    Private Sub frmSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strTmp As String

        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        cmbHotKey.DropDownStyle = ComboBoxStyle.DropDownList

        txtMenuName.Enabled = False
        txtMenuPath.Enabled = False

        ' The hot key items must exist before cmbHotKey.Text is assigned further down, because a
        ' DropDownList combo can only show text that matches one of its items.
        SetCmdHotKey()

        '不透明度設定
        clsListbox = New clsMenuListbox(lsbMenu)
        clsListbox.SetMenuList(True)

        strTmp = objXml.GetNodeValue("settings", "opacity", "value1")
        If strTmp = "" Then
            strTmp = "1.0"
        End If
        ' The scroll bar works in tenths: a stored "0.8" becomes 8, and a missing value defaults
        ' to "1.0", which becomes 10 (fully opaque).
        hsbOpacity.Value = CSng(strTmp) * 10
        lblOpacity.Text = hsbOpacity.Value

        'システムサウンド
        txtSoundPath1.Text = objXml.GetNodeValue("settings", "bootsound", "value1")
        txtSoundPath2.Text = objXml.GetNodeValue("settings", "clocksound", "value1")
        txtSoundPath3.Text = objXml.GetNodeValue("settings", "alarmsound", "value1")

        ' Any value other than exactly "on", including a missing one, is treated as sound off and
        ' greys out the sound controls.
        If objXml.GetNodeValue("settings", "soundswitch", "value1") = "on" Then
            chkSoundOn.Checked = True
            SndCtrl(True)
        Else
            chkSoundOn.Checked = False
            SndCtrl(False)
        End If

        Dim strTextPath As String
        Dim strImportPath As String

        'ショートカットインポートパス設定
        txtShcutImpPath.Text = objXml.GetNodeValue("settings", "impshortcutpath", "value1")
        ' When no import folder is stored, the default folder "impshortcut" under g_strStartPath
        ' is used and created if it is missing, so the Open button can find it.
        If txtShcutImpPath.Text = "" Then
            strImportPath = g_strStartPath & "/impshortcut"

            If Not IO.Directory.Exists(strImportPath) Then
                Call IO.Directory.CreateDirectory(strImportPath)
            End If

            txtShcutImpPath.Text = g_strStartPath & "/impshortcut"
        End If

        '情報表示時間
        strTextPath = objXml.GetNodeValue("settings", "InfoDispTime", "value1")

        ' Values below 50, and an empty value, are raised to 50, so the control never starts below
        ' that floor.
        If strTextPath = "" Or OrgCInt(strTextPath) < 50 Then
            mrcInfoTime.Value = 50
        Else
            mrcInfoTime.Value = OrgCInt(strTextPath)
        End If

        Dim strHKey As String

        strHKey = objXml.GetNodeValue("settings", "hotkey", "value1")

        If strHKey = "" Then
            Me.cmbHotKey.Text = "無効"
        Else
            Me.cmbHotKey.Text = strHKey
        End If

        Dim strHKProc As String
        strHKProc = objXml.GetNodeValue("settings", "hotkeyproc", "value1")

        ' With any other stored value, neither radio button is set here and g_blnVisible keeps its
        ' current value.
        If strHKProc = "activeonly" Then
            Me.rdbActive.Checked = True
            g_blnVisible = False
        ElseIf strHKProc = "activevisible" Then
            Me.rdbAcVisible.Checked = True
            g_blnVisible = True
        End If

        OpacityShow(True, Me)

    End Sub

    Private Sub hsbOpacity_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles hsbOpacity.Scroll
        lblOpacity.Text = Me.hsbOpacity.Value
    End Sub

    ''' <summary>
    ''' Shows an open-file dialog filtered by strMethod ("sound", "picture", "all" or ""). strRtn is
    ''' only assigned when a non-empty file name comes back, so a cancelled dialog leaves the
    ''' caller's value unchanged.
    ''' </summary>
    Private Sub strGetFilePath(ByVal strMethod As String, ByRef strRtn As String)
        Dim ofd As OpenFileDialog = New OpenFileDialog
        Dim strFileter As String

        Select Case strMethod
            Case "sound"
                strFileter = "WAVEファイル(*.wav)|*.wav"
            Case "picture"
                strFileter = "画像ファイル(*.jpg;*.jpeg;*.bmp;*gif;*.ico)|*.jpg;*.jpeg;*.bmp;*.gif;*.ico"
            Case "all", ""
                strFileter = "全ファイル(*.*)|*.*"
            Case Else
        End Select

        ofd.Filter = strFileter
        ofd.Title = "開くファイルを選択して開いてください。"

        If ofd.ShowDialog() And ofd.FileName.Length > 0 Then
            If ofd.FileName <> "" Then
                strRtn = ofd.FileName
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows a folder browser that starts at the current import path if it exists and otherwise at
    ''' the startup folder. The chosen folder is returned through strRtn only when the user presses
    ''' OK.
    ''' </summary>
    Private Sub strGetFolder(ByRef strRtn As String)
        Dim fbd As FolderBrowserDialog = New FolderBrowserDialog
        Dim ls_r As DialogResult

        fbd.Description = "インポートするショートカットが格納されているフォルダを指定してください。"

        If IO.Directory.Exists(txtShcutImpPath.Text) Then
            fbd.SelectedPath = txtShcutImpPath.Text
            fbd.RootFolder = Environment.SpecialFolder.Personal
        Else
            fbd.RootFolder = Environment.SpecialFolder.Desktop
            fbd.SelectedPath = System.Windows.Forms.Application.StartupPath
        End If

        fbd.ShowNewFolderButton = False
        fbd.RootFolder = Environment.SpecialFolder.MyComputer

        ls_r = fbd.ShowDialog(Me)
        If ls_r = Windows.Forms.DialogResult.OK Then
            If fbd.SelectedPath <> "" Then
                strRtn = fbd.SelectedPath
            End If
        End If

    End Sub

    Private Sub cmdSound_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSound3.Click, cmdSound2.Click, cmdSound1.Click, cmdMmenuPath.Click, cmdShcutImp.Click
        Select Case CType(sender, Button).Name
            Case "cmdSound1"
                ' Because Text is a property passed ByRef, VB copies it in and writes it back
                ' after the call: the box gets the chosen file, or its old text if the dialog was
                ' cancelled.
                strGetFilePath("sound", txtSoundPath1.Text)
            Case "cmdSound2"
                strGetFilePath("sound", txtSoundPath2.Text)
            Case "cmdSound3"
                strGetFilePath("sound", txtSoundPath3.Text)
            Case "cmdShcutImp"
                strGetFolder(txtShcutImpPath.Text)
            Case "cmdMmenuPath"
                strGetFilePath("all", txtMenuPath.Text)
        End Select
    End Sub

    Private Sub chkSoundOn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSoundOn.CheckedChanged
        If chkSoundOn.Checked = True Then
            SndCtrl(True)
        Else
            SndCtrl(False)
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables the three sound path boxes, their browse buttons and their play buttons
    ''' together, following chkSoundOn.
    ''' </summary>
    Private Sub SndCtrl(ByVal blnEnable As Boolean)
        If blnEnable = False Then
            txtSoundPath1.Enabled = False
            txtSoundPath2.Enabled = False
            txtSoundPath3.Enabled = False
            cmdSound1.Enabled = False
            cmdSound2.Enabled = False
            cmdSound3.Enabled = False
            cmdPlay1.Enabled = False
            cmdPlay2.Enabled = False
            cmdPlay3.Enabled = False
        Else
            txtSoundPath1.Enabled = True
            txtSoundPath2.Enabled = True
            txtSoundPath3.Enabled = True
            cmdSound1.Enabled = True
            cmdSound2.Enabled = True
            cmdSound3.Enabled = True
            cmdPlay1.Enabled = True
            cmdPlay2.Enabled = True
            cmdPlay3.Enabled = True
        End If
    End Sub

    Private Sub cmdPlay1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPlay1.Click, cmdPlay2.Click, cmdPlay3.Click
        Select Case CType(sender, Button).Name
            Case "cmdPlay1"
                clsEtc.PlaySound(txtSoundPath1.Text)
            Case "cmdPlay2"
                clsEtc.PlaySound(txtSoundPath2.Text)
            Case "cmdPlay3"
                clsEtc.PlaySound(txtSoundPath3.Text)
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Fills the hot key list with the "無効" entry first, followed by the letters A to Z. Saving and
    ''' the SelectedIndexChanged handler both test for that first entry by its text.
    ''' </summary>
    Private Sub SetCmdHotKey()
        Dim cKey As Char() = {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M" _
            , "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z"}

        cmbHotKey.Items.Add("無効")

        For i As Short = 0 To cKey.Length - 1
            cmbHotKey.Items.Add(cKey(i))
        Next i

    End Sub

    Private Sub cmbHotKey_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHotKey.SelectedIndexChanged
        ' When the hot key is "無効", the group of options that choose how the hot key behaves is
        ' disabled.
        If cmbHotKey.SelectedItem = "無効" Then
            Me.grpHKProc.Enabled = False
        Else
            Me.grpHKProc.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected row's name and path into the edit boxes and records the row in
    ''' intSelectIndex. The move and delete handlers rely on this handler running when they set
    ''' SelectedIndex.
    ''' </summary>
    Private Sub lsbMenu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsbMenu.SelectedIndexChanged
        txtMenuName.Enabled = True
        txtMenuPath.Enabled = True

        txtMenuName.Text = clsListbox.GetMenuName(lsbMenu.SelectedIndex)

        txtMenuPath.Text = clsListbox.GetMenuPath(lsbMenu.SelectedIndex)

        intSelectIndex = lsbMenu.SelectedIndex

    End Sub

    Private Sub cmdHozon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHozon.Click
        '不透明度
        g_MainForm.Opacity = hsbOpacity.Value / 10
        ' The tenths scale is undone here: a scroll value of 8 is stored as 0.8.
        objXml.InsUpSetItem("opacity", hsbOpacity.Value / 10, "")

        'システムサウンド
        If chkSoundOn.Checked = True Then
            objXml.InsUpSetItem("soundswitch", "on", "")
            blnSound = True
        Else
            objXml.InsUpSetItem("soundswitch", "off", "")
            blnSound = False
        End If

        objXml.InsUpSetItem("bootsound", txtSoundPath1.Text, "")
        objXml.InsUpSetItem("clocksound", txtSoundPath2.Text, "")
        objXml.InsUpSetItem("alarmsound", txtSoundPath3.Text, "")

        'ショートカットインポートパス変更
        objXml.InsUpSetItem("impshortcutpath", txtShcutImpPath.Text, "")

        '情報表示時間
        intInfoTime = Convert.ToInt32(mrcInfoTime.Value)

        objXml.InsUpSetItem("InfoDispTime", Convert.ToInt32(mrcInfoTime.Value), "")

        ' The "無効" entry, or no selection, removes the hotkey node instead of storing a value,
        ' which the load code then reads back as "無効".
        If Me.cmbHotKey.SelectedItem = "無効" Or Me.cmbHotKey.SelectedItem = "" Then
            objXml.RemoveItem("settings", "hotkey")
        Else
            objXml.InsUpSetItem("hotkey", cmbHotKey.SelectedItem, "")
        End If

        If Me.rdbActive.Checked Then
            objXml.InsUpSetItem("hotkeyproc", "activeonly", "")
            g_blnVisible = False
        ElseIf Me.rdbAcVisible.Checked Then
            objXml.InsUpSetItem("hotkeyproc", "activevisible", "")
            g_blnVisible = True
        End If

        'メニュー設定
        Call objXml.RemoveAllItem("shortcuts")

        Call clsListbox.UpdateXml()
        clsObCmenu.SetMenuList()

    End Sub

    Private Sub cmdMenuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMenuAllDel.Click, cmdImport.Click, cmdOpen.Click, cmdMoveUp.Click, cmdMoveDown.Click, cmdMenuDelete.Click, cmdMenuAdd.Click, cmdPaste.Click
        Select Case CType(sender, Button).Name
            Case "cmdMenuAdd"
                '追加
                clsListbox.MenuAdd("New Menu Item", "")
                ' Selecting the new last row fires lsbMenu_SelectedIndexChanged, which loads the
                ' new item into the edit boxes and updates intSelectIndex.
                Me.lsbMenu.SelectedIndex = lsbMenu.Items.Count - 1
                txtMenuName.Enabled = True
                txtMenuPath.Enabled = True
            Case "cmdPaste"
                Call ScPaste()
            Case "cmdMenuDelete"
                clsListbox.MenuDelete(intSelectIndex)
                ' Reselects the same position, which now holds the next item. If the last row was
                ' deleted, it selects the row before. Example: with 3 rows, deleting index 2
                ' leaves a count of 2, and 2 > 1, so index 1 is selected. An emptied list selects
                ' nothing.
                If intSelectIndex <= lsbMenu.Items.Count - 1 And (lsbMenu.Items.Count - 1) >= 0 Then
                    lsbMenu.SelectedIndex = intSelectIndex
                ElseIf intSelectIndex > lsbMenu.Items.Count - 1 And (lsbMenu.Items.Count - 1) >= 0 Then
                    lsbMenu.SelectedIndex = intSelectIndex - 1
                End If

                ' These lines run after the reselection above has filled the edit boxes, so the
                ' boxes end up blank and disabled even when a row is selected.
                txtMenuName.Text = ""
                txtMenuPath.Text = ""
                txtMenuName.Enabled = False
                txtMenuPath.Enabled = False

            Case "cmdMenuAllDel"
                clsListbox.AllMenuDelete()
                txtMenuName.Text = ""
                txtMenuPath.Text = ""
                txtMenuName.Enabled = False
                txtMenuPath.Enabled = False
            Case "cmdMoveUp"
                If intSelectIndex > 0 Then
                    clsListbox.MoveUp(intSelectIndex)
                    ' Setting SelectedIndex fires the selection handler, which moves
                    ' intSelectIndex along with the item.
                    lsbMenu.SelectedIndex = intSelectIndex - 1
                End If
            Case "cmdMoveDown"
                ' Moving down is allowed only when a row is selected and it is not the last one.
                ' With 4 rows, index 3 is refused.
                If intSelectIndex >= 0 And intSelectIndex < lsbMenu.Items.Count - 1 Then
                    clsListbox.MoveDown(intSelectIndex)
                    lsbMenu.SelectedIndex = intSelectIndex + 1
                End If
            Case "cmdImport"
                ' The import path is saved before the import, so it is kept even if the user then
                ' closes the dialog without pressing save.
                objXml.InsUpSetItem("impshortcutpath", txtShcutImpPath.Text, "")
                clsListbox.ImpShortcut(txtShcutImpPath.Text)
            Case "cmdOpen"
                If IO.Directory.Exists(txtShcutImpPath.Text) Then
                    ' Opens the folder with xdg-open, wrapping the path in quotes so that spaces
                    ' in it survive as a single argument.
                    System.Diagnostics.Process.Start("xdg-open", ControlChars.Quote & txtShcutImpPath.Text & ControlChars.Quote)
                Else
                    MsgBox("フォルダが存在しません。", MsgBoxStyle.Exclamation, "エラー")
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Adds each file on the clipboard's file-drop list as a menu item. Paths that are not existing
    ''' files, such as folders, are skipped.
    ''' </summary>
    Private Sub ScPaste()
        Dim ClipData As IDataObject = Clipboard.GetDataObject()

        'ファイルドロップ
        If ClipData IsNot Nothing AndAlso ClipData.GetDataPresent(DataFormats.FileDrop) Then
            Dim strFileName() As String = CType(ClipData.GetData(DataFormats.FileDrop), String())
            For i As Short = 0 To strFileName.Length - 1
                ' The size limit is checked before each file, so files added earlier in the loop
                ' are kept when the limit is hit part way through.
                If clsListbox.GetLength >= clsListbox.GetMaxLength Then
                    MsgBox("格納可能サイズを超えました。", MsgBoxStyle.Exclamation, "エラー")
                    Exit Sub
                Else
                    If IO.File.Exists(strFileName(i)) Then
                        Dim strSplit As String()
                        Dim strTmp As String
                        ' The display name is the text after the last backslash:
                        ' "C:\Tools\app.exe" becomes "app.exe".
                        strSplit = strFileName(i).Split("\")
                        strTmp = strSplit(strSplit.Length - 1)

                        'リストボックスに追加
                        clsListbox.MenuAdd(strTmp, strFileName(i))
                    End If
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Writes the edit boxes back into the selected list item whenever focus leaves them. The path
    ''' browse button is included so that a file chosen through the dialog is committed too.
    ''' </summary>
    Private Sub MenuTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMenuPath.Leave, txtMenuName.Leave, cmdMmenuPath.Leave
        If intSelectIndex >= 0 Then
            clsListbox.SetMenuItem(intSelectIndex, txtMenuName.Text, txtMenuPath.Text)
        End If
    End Sub


    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
