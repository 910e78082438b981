' Small helpers: playing a sound file through the Windows multimedia command interface, testing
' whether a string array holds only empty strings, and declarations of the user32 hot-key calls.
Option Explicit On 
Imports Microsoft.VisualBasic
Imports System
Public Class clsEtc
    Private Declare Function mciSendString Lib "winmm.dll" Alias "mciSendStringA" (ByVal lpstrCommand As String, ByVal lpstrReturnString As String, ByVal uReturnLength As Integer, ByVal hwndCallback As IntPtr) As Integer
    Shared Sub PlaySound(ByVal strFilePath As String)
        ' Returns at once when the file is missing or blnSound is False; the path is wrapped in
        ' double quotes so paths with spaces reach MCI intact.
        If Not IO.File.Exists(strFilePath) Or blnSound = False Then Exit Sub
        Dim fs As New IO.FileStream(strFilePath, IO.FileMode.Open, IO.FileAccess.Read)
        Try
            mciSendString("play """ & strFilePath & """", "", 0, 0)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        fs.Close()
    End Sub
    ''' <summary>
    ''' True only when every element is "", which includes a zero-length array; Nothing gives False,
    ''' because Exit Function leaves the default return value.
    ''' </summary>
    Function ArrayEmpty(ByVal strArray() As String) As Boolean
        Dim i As Short
        Dim blnFlg As Boolean = True
        If strArray Is Nothing Then
            blnFlg = False
            Exit Function
        End If
        For i = 0 To strArray.Length - 1
            If Not strArray(i) = "" Then blnFlg = False
        Next
        ArrayEmpty = blnFlg
    End Function
    ''' <summary>
    ''' RegisterHotKey returns nonzero on success; the same window and id must be passed to
    ''' UnregisterHotKey to release the key.
    ''' </summary>
    Declare Function RegisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Int32, ByVal fsModifier As Int32, ByVal vk As Int32) As Int32
    Declare Function UnregisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Int32) As Int32
End Class
