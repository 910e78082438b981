''' <summary>
''' Lets the user edit a list of alarm and program-launch schedule entries in memory and writes them
''' back to objXml under "schedule" when the register button is pressed. Each entry lives at the
''' same index of five parallel arrays: key, type, title, exec path and on/off flag. Its key is
''' either a 12-character date key "yyyyMMddHHmm" or a weekly key "everywk" plus a weekday digit
''' plus "HHmm". The day/week radio buttons filter the ListView to one kind of key. intSelectIndex
''' and lsvSelect track the entry being edited. The edit boxes are copied back into the arrays by
''' BoxUpdate before the selection changes, the filter changes, or the entries are saved.
''' </summary>
Public Class frmSchedule

    ''' <summary>
    ''' Parallel arrays: index i of every array describes the same entry, so each insert, delete or
    ''' resize must touch all five together.
    ''' </summary>
    Dim strKeyArray() As String
    Dim strTypeArray() As String
    Dim strTitleArray() As String
    Dim strExecPathArray() As String
    Dim strSetArray() As String

    ''' <summary>
    ''' Index into the parallel arrays of the entry open in the editor; -1 means nothing is open and
    ''' the edit controls stay disabled.
    ''' </summary>
    Dim intSelectIndex As Int16 = -1

    ''' <summary>
    ''' Row currently painted as selected (blue); its cells are refreshed from the editor when
    ''' another row is picked.
    ''' </summary>
    Dim lsvSelect As ListViewItem

    ''' <summary>
    ''' Index 0 is the daily entry and 1 to 7 run Sunday to Saturday; the same index is the single
    ''' digit stored after "everywk" in weekly keys.
    ''' </summary>
    Dim strWeekArray() As String = {"毎日", "毎週　日曜日", "毎週　月曜日", "毎週　火曜日", "毎週　水曜日", "毎週　木曜日", "毎週　金曜日", "毎週　土曜日"}

    Private Sub frmSchedule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strDefinedDayArray(2) As String

        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        Me.cmbDay.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbHour.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbMinute.DropDownStyle = ComboBoxStyle.DropDownList

        ' The "0#" format gives two-digit items such as "03", matching the two-digit slices of the
        ' keys so SelectedItem can be set from a substring.
        For i As Int16 = 1 To 12
            Me.cmbMonth.Items.Add(Format(i, "0#"))
        Next

        For i As Int16 = 1 To 31
            Me.cmbDay.Items.Add(Format(i, "0#"))
        Next

        For i As Int16 = 0 To 23
            Me.cmbHour.Items.Add(Format(i, "0#"))
        Next

        For i As Int16 = 0 To 59
            Me.cmbMinute.Items.Add(Format(i, "0#"))
        Next

        For i As Int16 = 0 To strWeekArray.Length - 1
            Me.cmbWeek.Items.Add(strWeekArray(i))
        Next

        Me.cmbType.Items.Add("アラーム")
        Me.cmbType.Items.Add("プログラム実行")

        '//リストビューコントロールの見出しを作成
        Me.lsvSchedule.FullRowSelect = True
        Me.lsvSchedule.GridLines = True
        Me.lsvSchedule.View = View.Details
        Me.lsvSchedule.Columns.Add("日付", 80, HorizontalAlignment.Center)
        Me.lsvSchedule.Columns.Add("時刻", 80, HorizontalAlignment.Center)
        Me.lsvSchedule.Columns.Add("タイプ", 100, HorizontalAlignment.Center)
        Me.lsvSchedule.Columns.Add("件名", 240, HorizontalAlignment.Center)
        Me.lsvSchedule.Columns.Add("セット", Me.lsvSchedule.Width - 405, HorizontalAlignment.Center)

        rdbDay.Checked = True

        ' Entries are read once here; all later edits stay in these arrays until cmdReg_Click
        ' rewrites the store.
        strKeyArray = objXml.GetKeyValueArray("schedule", "")
        strTypeArray = objXml.GetNodeValueArrayOld("schedule", "type", "")
        strTitleArray = objXml.GetNodeValueArrayOld("schedule", "title", "")
        strExecPathArray = objXml.GetNodeValueArrayOld("schedule", "exepath", "")
        strSetArray = objXml.GetNodeValueArrayOld("schedule", "set", "")

        CtrlEnable()

        ShowListView()

        Call OpacityShow(True, Me)

    End Sub

    Private Sub ShowListView()

        Dim strData(5) As String

        ' Rebuilds every row from the arrays, showing only dated keys or only weekly keys
        ' depending on the radio button.
        Me.lsvSchedule.Items.Clear()

        If strKeyArray IsNot Nothing Then
            For i As Int16 = 0 To strKeyArray.Length - 1
                If rdbDay.Checked = True And strKeyArray(i).Substring(0, 7) <> "everywk" Then
                    ' A date key such as "202403150930" becomes "2024/03/15" and "09:30".
                    strData(0) = strKeyArray(i).Substring(0, 4) & "/" & strKeyArray(i).Substring(4, 2) & "/" & strKeyArray(i).Substring(6, 2)
                    strData(1) = strKeyArray(i).Substring(8, 2) & ":" & strKeyArray(i).Substring(10, 2)

                    If strTypeArray(i) = "alarm" Then
                        strData(2) = "アラーム"
                    Else
                        strData(2) = "プログラム実行"
                    End If

                    strData(3) = strTitleArray(i)
                    strData(4) = strSetArray(i)

                    Me.lsvSchedule.Items.Add(New ListViewItem(strData))

                ElseIf rdbWeek.Checked = True And strKeyArray(i).Substring(0, 7) = "everywk" Then
                    ' A weekly key such as "everywk20730" shows strWeekArray(2) and "07:30".
                    strData(0) = strGetWeek(CShort(strKeyArray(i).Substring(7, 1)))
                    strData(1) = strKeyArray(i).Substring(8, 2) & ":" & strKeyArray(i).Substring(10, 2)

                    If strTypeArray(i) = "alarm" Then
                        strData(2) = "アラーム"
                    Else
                        strData(2) = "プログラム実行"
                    End If

                    strData(3) = strTitleArray(i)
                    strData(4) = strSetArray(i)

                    Me.lsvSchedule.Items.Add(New ListViewItem(strData))

                End If
            Next

            ' Sorting compares the first column's text, so "yyyy/MM/dd" dates come out in date
            ' order.
            Me.lsvSchedule.Sorting = SortOrder.Ascending
            Me.lsvSchedule.Sort()

        End If

    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click

        Dim objListItem As ListViewItem
        Dim strNewArray(4) As String

        ' Commit the open entry only if it passes validation; InputCheck returns True on an error,
        ' so an invalid entry keeps the user on it.
        If intSelectIndex <> -1 Then
            If InputCheck() = True Then
                Exit Sub
            End If
        End If
        Call BoxUpdate()

        '**リストビューの先頭にダミーデータを追加
        strNewArray(0) = ""
        strNewArray(1) = ""
        strNewArray(2) = ""
        strNewArray(3) = "新規"
        strNewArray(4) = "1"

        objListItem = New ListViewItem(strNewArray)
        lsvSchedule.Items.Add(objListItem)

        '**リストビュー制御用テーブルのリサイズ
        ReDim Preserve strKeyArray(strKeyArray.Length)
        ReDim Preserve strTypeArray(strTypeArray.Length)
        ReDim Preserve strTitleArray(strTitleArray.Length)
        ReDim Preserve strExecPathArray(strExecPathArray.Length)
        ReDim Preserve strSetArray(strSetArray.Length)

        '**テーブルへ追加内容の保持
        If lsvSelect IsNot Nothing Then
            lsvSelect.BackColor = Color.White
            lsvSelect.ForeColor = Color.Black
        End If

        ' The new slot is the last index, and its values stay Nothing until BoxUpdate writes the
        ' editor contents into it.
        intSelectIndex = strKeyArray.Length - 1
        lsvSelect = objListItem

        ' Enabling the edit controls depends on intSelectIndex, so it must be set before this
        ' call.
        Call CtrlEnable()

        lsvSelect.BackColor = Color.Blue
        lsvSelect.ForeColor = Color.White

        ' Set after ClearCtrlValue, which would reset it, so a new entry starts checked as its row
        ' shows.
        Call ClearCtrlValue()
        chkSet.Checked = True

    End Sub

    ''' <summary>
    ''' Click fires after the radio button has already switched, so on a validation error the switch
    ''' is undone by hand.
    ''' </summary>
    Private Sub rdbDay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbDay.Click, rdbWeek.Click

        ' AndAlso keeps InputCheck and its message boxes from running when no entry is open.
        If Not intSelectIndex = -1 AndAlso InputCheck() = True Then
            If rdbWeek.Checked = True Then
                Me.rdbWeek.Checked = False
                Me.rdbDay.Checked = True
            ElseIf rdbDay.Checked = True Then
                Me.rdbWeek.Checked = True
                Me.rdbDay.Checked = False
            End If

        Else
            ' Commits the open entry, redraws with the new filter and closes the editor, because
            ' the open entry may not belong to the new filter.
            Call BoxUpdate()
            Call ShowListView()
            intSelectIndex = -1
            lsvSelect = Nothing
            Call CtrlEnable()
            Call ClearCtrlValue()

        End If

    End Sub

    Private Sub lsvSchedule_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvSchedule.SelectedIndexChanged

        ' Ignores deselection events and the placeholder row that cmdAdd_Click adds.
        If Me.lsvSchedule.SelectedItems.Count <> 0 AndAlso Me.lsvSchedule.SelectedItems(0).SubItems(0).Text <> "" Then

            If intSelectIndex = -1 OrElse InputCheck() = False Then

                ' Saves the entry being left before intSelectIndex is moved to the new one.
                Call BoxUpdate()

                '//選択位置（インデックス）を調べ、制御変数に値を代入
                For i As Int16 = 0 To strKeyArray.Length - 1
                    If rdbDay.Checked = True Then
                        ' The row's "yyyy/MM/dd" and "HH:mm" text is turned back into its key and
                        ' matched against the arrays to find the entry's index.
                        If strGetDateyyyymmddhhnn(Me.lsvSchedule.SelectedItems(0).SubItems(0).Text, Me.lsvSchedule.SelectedItems(0).SubItems(1).Text) = strKeyArray(i) Then
                            intSelectIndex = i
                        End If
                    ElseIf rdbWeek.Checked = True Then
                        ' For weekly rows the key is rebuilt as "everywk", the weekday index and
                        ' the hour and minute digits taken from the "HH:mm" text.
                        If "everywk" & intGetWeekNo(Me.lsvSchedule.SelectedItems(0).SubItems(0).Text) & Me.lsvSchedule.SelectedItems(0).SubItems(1).Text.Substring(0, 2) & Me.lsvSchedule.SelectedItems(0).SubItems(1).Text.Substring(3, 2) = strKeyArray(i) Then
                            intSelectIndex = i
                        End If
                    End If
                Next


                ' If no key matches, intSelectIndex keeps its value from before this handler ran,
                ' so the message only appears when nothing was open.
                If intSelectIndex <> -1 Then
                    If Not lsvSelect Is Nothing Then
                        lsvSelect.BackColor = Color.White
                        lsvSelect.ForeColor = Color.Black

                        '//テーブルへ値を代入
                        If cmbWeek.Enabled = True Then
                            ' The edited values are copied onto the row being left so that it
                            ' shows them without a full ShowListView redraw.
                            lsvSelect.SubItems(0).Text = cmbWeek.SelectedItem
                        Else
                            lsvSelect.SubItems(0).Text = txtYear.Text & "/" & cmbMonth.SelectedItem & "/" & cmbDay.SelectedItem & "/"
                        End If

                        lsvSelect.SubItems(1).Text = cmbHour.SelectedItem & "：" & cmbMinute.SelectedItem
                        lsvSelect.SubItems(2).Text = cmbType.SelectedItem
                        lsvSelect.SubItems(3).Text = txtTitle.Text
                        If chkSet.Checked = True Then
                            lsvSelect.SubItems(4).Text = "1"
                        Else
                            lsvSelect.SubItems(4).Text = "0"
                        End If
                    End If

                    lsvSelect = Me.lsvSchedule.SelectedItems(0)

                    lsvSelect.BackColor = Color.Blue
                    lsvSelect.ForeColor = Color.White

                Else
                    MsgBox("リストビュー指定データの取得に失敗しました。", MsgBoxStyle.Exclamation, "エラー")
                End If

                ' Controls are enabled before SetValueControl fills them, so the type combo's
                ' change handler runs last and can disable the path box for alarms.
                CtrlEnable()
                SetValueControl()

            End If

        End If

    End Sub

    Private Sub BoxUpdate()

        Dim strDay As String

        ' Nothing to commit when no entry is open.
        If lsvSelect Is Nothing Or intSelectIndex = -1 Then
            Exit Sub
        End If

        '//制御テーブルの値を書き換える
        If cmbWeek.Enabled = True Then
            strDay = "everywk" & CStr(intGetWeekNo(cmbWeek.SelectedItem)) & cmbHour.SelectedItem & cmbMinute.SelectedItem
        Else
            strDay = txtYear.Text & cmbMonth.SelectedItem & cmbDay.SelectedItem & cmbHour.SelectedItem & cmbMinute.SelectedItem
        End If

        strKeyArray(intSelectIndex) = strDay

        ' If neither type is selected, the stored type is left unchanged.
        If cmbType.SelectedItem = "アラーム" Then
            strTypeArray(intSelectIndex) = "alarm"
        ElseIf cmbType.SelectedItem = "プログラム実行" Then
            strTypeArray(intSelectIndex) = "pgexe"
        End If

        strTitleArray(intSelectIndex) = txtTitle.Text
        strExecPathArray(intSelectIndex) = txtExecPath.Text

        If chkSet.Checked = True Then
            strSetArray(intSelectIndex) = "1"
        Else
            strSetArray(intSelectIndex) = "0"
        End If

    End Sub

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        ' The path box and browse button are only enabled for the program-launch type.
        If cmbType.SelectedItem = "アラーム" Then
            Me.txtExecPath.Enabled = False
            Me.cmdPathDialog.Enabled = False
        Else
            Me.txtExecPath.Enabled = True
            Me.cmdPathDialog.Enabled = True
        End If

    End Sub

    Private Sub cmdSetToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetToday.Click
        txtYear.Text = Now.Year
        ' Right("0" & n, 2) pads to the same two-digit form as the combo items, for example 3
        ' becomes "03".
        Me.cmbMonth.SelectedItem = Strings.Right("0" & Now.Month.ToString, 2)
        Me.cmbDay.SelectedItem = Strings.Right("0" & Now.Day.ToString, 2)

    End Sub

    Private Sub cmdPathDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPathDialog.Click

        Dim ofd As OpenFileDialog = New OpenFileDialog()

        ofd.Filter = "実行ファイル(*.*)|*.*"
        ofd.Title = "開くファイルを選択して開いてください。"

        If ofd.ShowDialog And DialogResult.OK And ofd.FileName.Length > 0 Then

            ' Copies the chosen file into the path box that InputCheck later tests with
            ' File.Exists.
            If ofd.FileName <> "" Then
                txtExecPath.Text = ofd.FileName

            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the editor from the entry at intSelectIndex. The key is parsed by the radio button's
    ''' mode, so the entry must belong to the current filter.
    ''' </summary>
    Private Sub SetValueControl()

        If Me.rdbDay.Checked = True Then
            txtYear.Text = Me.strKeyArray(intSelectIndex).Substring(0, 4)
            cmbMonth.SelectedItem = Me.strKeyArray(intSelectIndex).Substring(4, 2)
            cmbDay.SelectedItem = Me.strKeyArray(intSelectIndex).Substring(6, 2)
            cmbHour.SelectedItem = Me.strKeyArray(intSelectIndex).Substring(8, 2)
            cmbMinute.SelectedItem = Me.strKeyArray(intSelectIndex).Substring(10, 2)
        Else
            ' Character 7 of a weekly key is the weekday digit, used as an index into
            ' strWeekArray.
            cmbWeek.SelectedItem = strGetWeek(CInt(Me.strKeyArray(intSelectIndex).Substring(7, 1)))
            cmbHour.SelectedItem = Me.strKeyArray(intSelectIndex).Substring(8, 2)
            cmbMinute.SelectedItem = Me.strKeyArray(intSelectIndex).Substring(10, 2)
        End If

        ' Any type other than "alarm" is shown as program launch.
        If Me.strTypeArray(intSelectIndex) = "alarm" Then
            cmbType.SelectedItem = "アラーム"
        Else
            cmbType.SelectedItem = "プログラム実行"
        End If

        txtTitle.Text = Me.strTitleArray(intSelectIndex)
        txtExecPath.Text = Me.strExecPathArray(intSelectIndex)

        If Me.strSetArray(intSelectIndex) = "1" Then
            chkSet.Checked = True
        Else
            chkSet.Checked = False
        End If

    End Sub

    Private Sub cmdReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReg.Click

        ' Validation runs only when an entry is open; a failed check cancels the save.
        If intSelectIndex <> -1 Then
            If InputCheck() = True Then
                Exit Sub
            End If
        End If

        Call BoxUpdate()
        Call ShowListView()

        ' The stored schedule is cleared and then rebuilt from the arrays, so deleted entries
        ' disappear and every entry is written back in array order.
        objXml.RemoveAllItem("schedule")

        For i As Int16 = 0 To strKeyArray.Length - 1

            objXml.InsUpScheduleItem(strKeyArray(i), strTypeArray(i), strTitleArray(i), strExecPathArray(i), strSetArray(i))

        Next

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        ' Deleting needs an open entry to know which index to remove.
        If lsvSelect Is Nothing Or intSelectIndex = -1 Then
            Exit Sub
        End If

        '//テーブルからデータの除去
        For i As Int16 = intSelectIndex To strKeyArray.Length - 2

            strKeyArray(i) = strKeyArray(i + 1)
            strTypeArray(i) = strTypeArray(i + 1)
            strTitleArray(i) = strTitleArray(i + 1)
            strExecPathArray(i) = strExecPathArray(i + 1)
            strSetArray(i) = strSetArray(i + 1)

        Next

        ReDim Preserve strKeyArray(strKeyArray.Length - 2)
        ReDim Preserve strTypeArray(strTypeArray.Length - 2)
        ReDim Preserve strTitleArray(strTitleArray.Length - 2)
        ReDim Preserve strExecPathArray(strExecPathArray.Length - 2)
        ReDim Preserve strSetArray(strSetArray.Length - 2)

        ShowListView()
        ClearCtrlValue()

        lsvSelect = Nothing
        intSelectIndex = -1

        CtrlEnable()

    End Sub

    ''' <summary>
    ''' The first block sets the controls shared by both modes. The second block picks the date
    ''' controls or the weekday combo from the radio button, and that enabled state later decides
    ''' the key format in BoxUpdate and InputCheck.
    ''' </summary>
    Private Sub CtrlEnable()
        If intSelectIndex = -1 Then

            cmbWeek.Enabled = False
            txtYear.Enabled = False
            cmbMonth.Enabled = False
            cmbDay.Enabled = False
            cmbHour.Enabled = False
            cmbMinute.Enabled = False
            cmbType.Enabled = False
            txtTitle.Enabled = False
            txtExecPath.Enabled = False
            chkSet.Enabled = False

        Else
            cmbHour.Enabled = True
            cmbMinute.Enabled = True
            cmbType.Enabled = True
            txtExecPath.Enabled = True
            txtTitle.Enabled = True
            chkSet.Enabled = True

        End If

        If Me.rdbWeek.Checked = True And intSelectIndex <> -1 Then
            Me.cmbWeek.Enabled = True
            Me.txtYear.Enabled = False
            Me.cmbMonth.Enabled = False
            Me.cmbDay.Enabled = False

        ElseIf Me.rdbDay.Checked = True And intSelectIndex <> -1 Then
            Me.cmbWeek.Enabled = False
            Me.txtYear.Enabled = True
            Me.cmbMonth.Enabled = True
            Me.cmbDay.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Returns True when validation fails, after showing the first problem found, and returns False
    ''' when the entry can be saved.
    ''' </summary>
    Private Function InputCheck() As Boolean

        ' Checks only the date fields that belong to the active mode. A combo cleared to Nothing
        ' compares equal to "" here, so an empty selection fails.
        If Me.cmbWeek.Enabled = True Then
            If Me.cmbWeek.SelectedItem = "" Then
                MsgBox("指定日は必須です。", MsgBoxStyle.Exclamation, "エラー")
                Return True
            End If
        Else
            If Me.txtYear.Text.Length <> 4 Or Me.cmbMonth.SelectedItem = "" Or Me.cmbDay.SelectedItem = "" Then
                MsgBox("指定日は必須です。", MsgBoxStyle.Exclamation, "エラー")
                Return True
            End If
        End If

        ' The key needs both two-digit parts of the time.
        If Me.cmbHour.SelectedItem = "" Or Me.cmbMinute.SelectedItem = "" Then
            MsgBox("時間は必須です。", MsgBoxStyle.Exclamation, "エラー")
            Return True
        End If

        If Me.cmbType.SelectedItem = "" Then
            MsgBox("タイプは必須です。", MsgBoxStyle.Exclamation, "エラー")
            Return True

        ElseIf cmbType.SelectedItem = "プログラム実行" AndAlso Not System.IO.File.Exists(txtExecPath.Text) Then
            MsgBox("実行パスが正しくありません。", MsgBoxStyle.Exclamation, "エラー")
            Return True

        ElseIf Me.txtTitle.Text = "" Then
            MsgBox("タイトルは必須です。", MsgBoxStyle.Exclamation, "エラー")
            Return True

        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Clears every edit control. The type combo's change handler then runs with no selection,
    ''' which re-enables the path box.
    ''' </summary>
    Private Sub ClearCtrlValue()
        Me.cmbWeek.SelectedItem = Nothing
        Me.txtYear.Text = ""
        Me.cmbMonth.SelectedItem = Nothing
        Me.cmbDay.SelectedItem = Nothing
        Me.cmbHour.SelectedItem = Nothing
        Me.cmbMinute.SelectedItem = Nothing
        Me.cmbType.SelectedItem = Nothing
        Me.txtExecPath.Text = ""
        Me.txtTitle.Text = ""
        Me.chkSet.Checked = False
    End Sub

    ''' <summary>
    ''' Converts a weekday digit from a key into its display text; the index must be in the range 0
    ''' to 7.
    ''' </summary>
    Private Function strGetWeek(ByVal intWeek As Int16) As String

        Return Me.strWeekArray(intWeek)

    End Function

    ''' <summary>
    ''' Reverse lookup of strWeekArray. Text that matches no entry leaves intNo at its default of 0,
    ''' which maps to the daily entry.
    ''' </summary>
    Private Function intGetWeekNo(ByVal strWeek As String) As Int16

        Dim i As Int16, intNo As Int16

        For i = 0 To Me.strWeekArray.Length - 1

            If Me.strWeekArray(i) = strWeek Then
                intNo = i
                Exit For
            End If
        Next

        Return intNo

    End Function

    ''' <summary>
    ''' Undoes the ListView's date and time formatting. For example, "2024/03/15" and "09:30" give
    ''' "202403150930", with offsets 5, 8 and 3 skipping the separators.
    ''' </summary>
    Private Function strGetDateyyyymmddhhnn(ByVal strDate As String, ByVal strHour As String) As String

        Return strDate.Substring(0, 4) & strDate.Substring(5, 2) & strDate.Substring(8, 2) & strHour.Substring(0, 2) & strHour.Substring(3, 2)

    End Function

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub


End Class
