''' <summary>
''' Runs the minute-by-minute schedule: setInterval gives the seconds left until the next minute,
''' and ScheduleCheck builds three keys from the current time. It looks each key up in the schedule
''' section of objXml and, for every enabled match, either starts a program or raises an alarm
''' message. The weekly key depends on strGetWeekNo reading a Japanese day name, and GetDispTime
''' formats the clock for display. objXml must be loaded before any check runs.
''' </summary>
Module mdlTimeSc
    ''' <summary>
    ''' Format gives the seconds as two digits, which are converted to Short; at 12:00:45 the result
    ''' is 15, and at second 0 it is 60, so the value is always 1 to 60.
    ''' </summary>
    Public Function setInterval() As Short
        Dim sSec As Short

        sSec = Format(Date.Now, "ss")
        setInterval = 60 - sSec
    End Function

    Public Sub ScheduleCheck()
        Dim strYY As String
        Dim strMM As String
        Dim strDD As String
        Dim strHH As String
        Dim strMin As String
        Dim strDayW As String
        Dim strkey As String
        Dim strTitle As String
        Dim strType As String
        Dim strExePath As String
        ' The clock is read once, so every part of the keys comes from the same minute.
        Dim dtmNow As Date = Now

        ' Parts are zero-padded to a fixed width so that keys never run together; on a Wednesday
        ' at 07:30, under Japanese day names, the weekly key is "everywk40730".
        strYY = Format(dtmNow, "yyyy")
        strMM = Format(dtmNow, "MM")
        strDD = Format(dtmNow, "dd")
        strHH = Format(dtmNow, "HH")
        strMin = Format(dtmNow, "mm")

        '曜日取得
        strDayW = strGetWeekNo(Format(dtmNow, "dddd").Substring(0, 1))

        '毎週用（年月日無し）
        strkey = "everywk" & strDayW & strHH & strMin
        strTitle = objXml.GetNodeValue("schedule", strkey, "title")
        strType = objXml.GetNodeValue("schedule", strkey, "type")
        strExePath = objXml.GetNodeValue("schedule", strkey, "exepath")
        ' Each key holds one entry, and its title must be set and its set be "1"
        ' (セット on) for the entry to count.
        If strTitle <> "" AndAlso objXml.GetNodeValue("schedule", strkey, "set") = "1" Then
            ' Only the types "pgexe" and "alarm" act, and any other type is read and ignored;
            ' MsgBox is modal, so an open message holds back the later checks until it is closed.
            If strType = "pgexe" Then
                Try
                    If Not System.IO.File.Exists(strExePath) Then
                        MsgBox(strExePath & "が見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                        ' Only this entry is skipped; the checks after it still run.
                        Exit Try
                    End If
                    System.Diagnostics.Process.Start(strExePath)
                Catch er As Exception
                    MsgBox(er.Message, MsgBoxStyle.Exclamation, "スケジュール管理　実行エラー")
                End Try
            ElseIf strType = "alarm" Then
                clsEtc.PlaySound(objXml.GetNodeValue("settings", "alarmsound", "value1"))
                MsgBox(strTitle & "の時間です。", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Information, "スケジュール管理")
            End If
        End If

        ' Every-day entries put 0 in the weekday slot, so "everywk00730" fires each day at 07:30;
        ' one minute can trigger a weekly, a daily and a dated entry in turn.
        strkey = "everywk0" & strHH & strMin
        strTitle = objXml.GetNodeValue("schedule", strkey, "title")
        strType = objXml.GetNodeValue("schedule", strkey, "type")
        strExePath = objXml.GetNodeValue("schedule", strkey, "exepath")
        If strTitle <> "" AndAlso objXml.GetNodeValue("schedule", strkey, "set") = "1" Then
            If strType = "pgexe" Then
                Try
                    If Not System.IO.File.Exists(strExePath) Then
                        MsgBox(strExePath & "が見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                        Exit Try
                    End If
                    System.Diagnostics.Process.Start(strExePath)
                Catch er As Exception
                    MsgBox(er.Message, MsgBoxStyle.Exclamation, "スケジュール管理　実行エラー")
                End Try
            ElseIf strType = "alarm" Then
                clsEtc.PlaySound(objXml.GetNodeValue("settings", "alarmsound", "value1"))
                MsgBox(strTitle & "の時間です。", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Information, "スケジュール管理")
            End If
        End If

        ' One-off entries use the full 12-digit key yyyyMMddHHmm and so match a single minute.
        strkey = strYY & strMM & strDD & strHH & strMin
        strTitle = objXml.GetNodeValue("schedule", strkey, "title")
        strType = objXml.GetNodeValue("schedule", strkey, "type")
        strExePath = objXml.GetNodeValue("schedule", strkey, "exepath")
        If strTitle <> "" AndAlso objXml.GetNodeValue("schedule", strkey, "set") = "1" Then
            If strType = "pgexe" Then
                Try
                    If Not System.IO.File.Exists(strExePath) Then
                        MsgBox(strExePath & "が見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                        ' As this is the last check, leaving the Sub here has the same effect as
                        ' Exit Try in the blocks above.
                        Exit Sub
                    End If
                    System.Diagnostics.Process.Start(strExePath)
                Catch er As Exception
                    MsgBox(er.Message, MsgBoxStyle.Exclamation, "スケジュール管理　実行エラー")
                End Try
            ElseIf strType = "alarm" Then
                clsEtc.PlaySound(objXml.GetNodeValue("settings", "alarmsound", "value1"))
                MsgBox(strTitle & "の時間です。", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Information, "スケジュール管理")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the first character of a Japanese weekday name to "1" for Sunday through "7" for
    ''' Saturday, with the number converted to String on return. Any other character, as under a
    ''' culture with other day names, leaves the result Nothing. Nothing concatenates as "", so the
    ''' weekly key loses its day digit.
    ''' </summary>
    Private Function strGetWeekNo(ByVal strWeek As String) As String
        Select Case strWeek
            Case "日"
                strGetWeekNo = 1
            Case "月"
                strGetWeekNo = 2
            Case "火"
                strGetWeekNo = 3
            Case "水"
                strGetWeekNo = 4
            Case "木"
                strGetWeekNo = 5
            Case "金"
                strGetWeekNo = 6
            Case "土"
                strGetWeekNo = 7
        End Select
    End Function

    Public Function GetDispTime() As String
        Dim strYY As String
        Dim strMM As String
        Dim strDD As String
        Dim strW As String
        Dim strHH As String
        Dim strMin As String

        strYY = Format(Now, "yy")
        strMM = Format(Now, "MM")
        strDD = Format(Now, "dd")
        strW = Format(Now, "dddd")
        strHH = Format(Now, "HH")
        strMin = Format(Now, "mm")

        ' Builds yy/MM/dd(day)HH:mm, taking the first character of the full weekday name, such as
        ' 水 from 水曜日 under Japanese culture.
        GetDispTime = strYY & "/" & strMM & "/" & strDD & "(" & strW.Substring(0, 1) & ")" & strHH & ":" & strMin
    End Function
End Module
