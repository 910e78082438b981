''' <summary>
''' The スケジューラ dialog (frmSchedule) and the minute check that runs its entries (mdlTimeSc).
''' </summary>
Public Class ScheduleTests

    ''' <summary>
    ''' Combo items are two-digit strings such as "01", and the type is always set to アラーム.
    ''' </summary>
    Private Sub FillDate(ByVal dlg As frmSchedule, ByVal strYear As String, ByVal strMonth As String, ByVal strDay As String, _
                         ByVal strHour As String, ByVal strMinute As String, ByVal strTitle As String)
        dlg.txtYear.Text = strYear
        dlg.cmbMonth.SelectedItem = strMonth
        dlg.cmbDay.SelectedItem = strDay
        dlg.cmbHour.SelectedItem = strHour
        dlg.cmbMinute.SelectedItem = strMinute
        dlg.cmbType.SelectedItem = "アラーム"
        dlg.txtTitle.Text = strTitle
    End Sub

    Private Sub SelectRow(ByVal dlg As frmSchedule, ByVal strDate As String, ByVal strTime As String)
        ' Clearing first leaves exactly one row selected; First throws when no row has that date
        ' and time.
        dlg.lsvSchedule.SelectedItems.Clear()
        dlg.lsvSchedule.Items.Cast(Of ListViewItem)().First(Function(r) r.SubItems(0).Text = strDate And r.SubItems(1).Text = strTime).Selected = True
    End Sub

    <Fact>
    Public Sub Entries_KeepTheirOwnFieldsAndSetAfterApplyAndReopening()
        Using panel As frmMain = StartPanel()
            Using dlg As New frmSchedule
                dlg.Show()
                ' Each click adds a new entry, and the fields filled next belong to it.
                dlg.cmdAdd.PerformClick()
                FillDate(dlg, "2026", "12", "25", "12", "00", "B")
                dlg.cmdAdd.PerformClick()
                FillDate(dlg, "2026", "12", "20", "10", "00", "A")
                ' /bin/true is used because a program entry is refused unless its path exists.
                dlg.cmbType.SelectedItem = "プログラム実行"
                dlg.txtExecPath.Text = "/bin/true"
                ' Only entry A is set off; entry B keeps the value a new entry starts with.
                dlg.chkSet.Checked = False
                dlg.cmdReg.PerformClick()
                ' A new entry starts set on; A was set off.
                Assert.Equal({"0", "1"}, objXml.GetNodeValueArrayOld("schedule", "set", ""))
            End Using
            ' A second dialog reads the entries back from the stored settings.
            Using dlg As New frmSchedule
                dlg.Show()
                ' Rows are ordered by date and time, so A, added second, comes first.
                Assert.Equal({"2026/12/20 10:00 プログラム実行 A", "2026/12/25 12:00 アラーム B"}, _
                             dlg.lsvSchedule.Items.Cast(Of ListViewItem)().Select(Function(r) r.SubItems(0).Text & " " & r.SubItems(1).Text & " " & r.SubItems(2).Text & " " & r.SubItems(3).Text))
                ' Selecting a row loads that entry's own fields into the boxes.
                SelectRow(dlg, "2026/12/20", "10:00")
                Assert.Equal("A", dlg.txtTitle.Text)
                Assert.Equal("/bin/true", dlg.txtExecPath.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub WeeklyRows_FindTheirEntryByTheWholeKey()
        ' Weekly keys are everywk, a weekday digit and HHmm; digit 2 with 0705 shows as Monday
        ' 07:05, and both weekly keys share the prefix everywk2.
        Using panel As frmMain = StartPanel(Categories(strSchedule:=ScheduleItem("202612251200", "alarm", "木曜の日付", "") & _
                                                               ScheduleItem("everywk20705", "alarm", "朝", "") & _
                                                               ScheduleItem("everywk21930", "alarm", "夜", ""))), _
              dlg As New frmSchedule
            dlg.Show()
            ' The weekly button lists only the weekly entries.
            dlg.rdbWeek.PerformClick()
            SelectRow(dlg, "毎週　月曜日", "07:05")
            Assert.Equal("朝", dlg.txtTitle.Text)
            dlg.txtTitle.Text = "早朝"
            ' Only the entry whose whole key matches the selected row may change; the other weekly
            ' entry and the dated one must keep their titles.
            dlg.cmdReg.PerformClick()
            Assert.Equal("早朝", objXml.GetNodeValue("schedule", "everywk20705", "title"))
            Assert.Equal("夜", objXml.GetNodeValue("schedule", "everywk21930", "title"))
            Assert.Equal("木曜の日付", objXml.GetNodeValue("schedule", "202612251200", "title"))
        End Using
    End Sub

    <Fact>
    Public Sub AddEditDeleteAndApply_RewriteTheSchedule()
        Using panel As frmMain = StartPanel(Categories(strSchedule:=ScheduleItem("202612201000", "alarm", "X", "") & _
                                                               ScheduleItem("202612211000", "alarm", "Y", ""))), _
              dlg As New frmSchedule
            dlg.Show()
            ' Editing the hour of the selected entry must rekey it: 202612201000 becomes
            ' 202612201100, the key being yyyyMMddHHmm.
            SelectRow(dlg, "2026/12/20", "10:00")
            dlg.txtTitle.Text = "X2"
            dlg.cmbHour.SelectedItem = "11"
            ' Selecting another row commits the edit, then that row is deleted.
            SelectRow(dlg, "2026/12/21", "10:00")
            dlg.cmdDelete.PerformClick()
            dlg.cmdAdd.PerformClick()
            ' The new entry's key becomes 202701020830.
            FillDate(dlg, "2027", "01", "02", "08", "30", "Z")
            dlg.cmdReg.PerformClick()
            ' Keys come back in stored order: the rekeyed entry, then the new one.
            Assert.Equal({"202612201100", "202701020830"}, objXml.GetKeyValueArray("schedule", ""))
            Assert.Equal({"X2", "Z"}, objXml.GetNodeValueArrayOld("schedule", "title", ""))
        End Using
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order (date, time, type, program path, title), and each assert
    ''' clears one of them.
    ''' </summary>
    <Fact>
    Public Sub Apply_RefusesAnEntryWithoutDateTimeTypeTitleOrAnExistingProgram()
        Using panel As frmMain = StartPanel(), dlg As New frmSchedule
            dlg.Show()
            dlg.cmdAdd.PerformClick()
            Assert.Equal({"エラー:指定日は必須です。"}, Answer(Sub() dlg.cmdReg.PerformClick()))
            ' A two-digit year is refused like an empty date, even with every other date field
            ' filled.
            FillDate(dlg, "26", "12", "25", "12", "00", "")
            Assert.Equal({"エラー:指定日は必須です。"}, Answer(Sub() dlg.cmdReg.PerformClick()))
            dlg.txtYear.Text = "2026"
            ' Clearing the minute alone is enough to fail the time check.
            dlg.cmbMinute.SelectedItem = Nothing
            Assert.Equal({"エラー:時間は必須です。"}, Answer(Sub() dlg.cmdReg.PerformClick()))
            dlg.cmbMinute.SelectedItem = "00"
            dlg.cmbType.SelectedItem = Nothing
            Assert.Equal({"エラー:タイプは必須です。"}, Answer(Sub() dlg.cmdReg.PerformClick()))
            dlg.cmbType.SelectedItem = "プログラム実行"
            ' The path is checked only for a program entry; switching back to アラーム below passes
            ' it.
            dlg.txtExecPath.Text = "/nonexistent/program"
            Assert.Equal({"エラー:実行パスが正しくありません。"}, Answer(Sub() dlg.cmdReg.PerformClick()))
            dlg.cmbType.SelectedItem = "アラーム"
            Assert.Equal({"エラー:タイトルは必須です。"}, Answer(Sub() dlg.cmdReg.PerformClick()))
            ' No refused apply wrote an entry.
            Assert.Empty(objXml.GetKeyValueArray("schedule", ""))
        End Using
    End Sub

    <Fact>
    Public Sub ScheduleCheck_RunsTheEntriesOfTheCurrentMinuteThatAreSetOn()
        Dim strFolder As String = NewFolder()
        Dim strWav As String = IO.Path.Combine(strFolder, "alarm.wav")
        ' An empty file is enough, since only the path is checked, in the line written to standard
        ' error.
        IO.File.WriteAllText(strWav, "")
        ' Each script leaves a marker file, so a run can be seen after the check returns.
        Dim strDaily As String = Script(IO.Path.Combine(strFolder, "daily.sh"), "touch " & strFolder & "/daily")
        Dim strDated As String = Script(IO.Path.Combine(strFolder, "dated.sh"), "touch " & strFolder & "/dated")
        ' The keys below must stay those of the current minute while both checks run.
        If Now.Second >= 45 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
        ' The minute is taken after the wait above, so all three keys name the same minute.
        Dim strHHmm As String = Now.ToString("HHmm")
        ' Builds three entries for this minute with sound on: a dated key, a weekly key with
        ' DayOfWeek+1 (Wednesday, 3, gives everywk4HHmm), and the daily key everywk0HHmm.
        Dim entries = Function(strSet As String) Categories(Setting("soundswitch", "on") & Setting("alarmsound", strWav), strSchedule:= _
                ScheduleItem(Now.ToString("yyyyMMdd") & strHHmm, "pgexe", "日付", strDated, strSet) & _
                ScheduleItem("everywk" & (CInt(Now.DayOfWeek) + 1) & strHHmm, "alarm", "会議", "", strSet) & _
                ScheduleItem("everywk0" & strHHmm, "pgexe", "毎日", strDaily, strSet))
        Dim lstTexts As List(Of String) = Nothing
        ' With every entry set off, the check must play nothing, show no message and start no
        ' script.
        Using panel As frmMain = StartPanel(entries("0"))
            ' ScheduleCheck is called directly, so the test does not wait for the panel's minute
            ' timer.
            Assert.Equal("", StandardError(Sub() lstTexts = Answer(Sub() ScheduleCheck())))
            Assert.Empty(lstTexts)
            ' The two-second wait must time out, since neither marker should appear.
            Assert.False(WaitFor(Function() IO.File.Exists(strFolder & "/daily") Or IO.File.Exists(strFolder & "/dated"), 2))
        End Using
        Using panel As frmMain = StartPanel(entries("1"))
            ' With every entry set on, all three run in the same check.
            Dim strErr As String = StandardError(Sub() lstTexts = Answer(Sub() ScheduleCheck()))
            ' Only the alarm entry shows a message; its caption and the title 会議 come back from
            ' Answer.
            Assert.Equal({"スケジュール管理:会議の時間です。"}, lstTexts)
            ' The alarm sound setting is played once, as a single play line naming the file.
            Assert.Equal("play """ & strWav & """" & vbLf, strErr)
            ' Both program entries, dated and daily, must start their scripts.
            Assert.True(WaitFor(Function() IO.File.Exists(strFolder & "/daily") And IO.File.Exists(strFolder & "/dated")))
        End Using
    End Sub
End Class
