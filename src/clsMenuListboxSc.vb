Partial Public Class clsMenuListbox

    ''' <summary>
    ''' Registers one shortcut file as a menu entry named after the file without ".lnk"; the
    ''' shortcut file itself is the path, which the shell starts.
    ''' </summary>
    Private Sub ScFileReg(ByVal strFile As String)
        MenuAdd(IO.Path.GetFileNameWithoutExtension(strFile), strFile)
    End Sub
End Class
