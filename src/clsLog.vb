''' <summary>
''' ログ処理クラス
''' </summary>
Public Class clsLog
    ''' <summary>
    ''' Path used by every write and rotation check; replaceable through FilePathName.
    ''' </summary>
    Private strFilePathName As String
    Public Sub New(ByVal strPFilePathName As String)
        strFilePathName = strPFilePathName
    End Sub

    Public Property FilePathName() As String
        Get
            FilePathName = strFilePathName
        End Get
        Set(ByVal strValue As String)
            strFilePathName = strValue
        End Set
    End Property

    Public Sub write(ByVal strModuleName As String, ByVal strMesKind As String, ByVal strMes As String)
        Try
            ' Opened in append mode, creating the file if missing; each record is one line of
            ' timestamp, module, kind and message, separated by commas.
            Dim objStream As New System.IO.StreamWriter(strFilePathName, True)
            objStream.Write(Now.ToString("yyyy/MM/dd HH:mm:ss") & "," & strModuleName & "," & strMesKind & "," & strMes & vbCrLf)
            objStream.Close()
        Catch ex As Exception
            ' A failure is shown to the user and is not rethrown.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ログ書き込みエラー")
        End Try
        Call SwitchLog()
    End Sub

    Public Sub SwitchLog()
        Dim objFileInfo As New System.IO.FileInfo(strFilePathName)
        Dim strMove As String
        strMove = strFilePathName & ".old"
        ' Past 1048576 bytes the log is renamed to the same path plus .old, replacing any older
        ' backup, so the next write starts a fresh file.
        If objFileInfo.Length > 1048576 Then
            If System.IO.File.Exists(strMove) Then
                System.IO.File.Delete(strMove)
            End If
            objFileInfo.MoveTo(strMove)
        End If
    End Sub
End Class
