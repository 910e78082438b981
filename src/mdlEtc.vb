' Holds the shared state and small helpers that the other modules use. The XML settings object,
' the main form, the tray icon and the feed objects live in public fields. Nothing here assigns
' those fields, so each stays Nothing, False or 0 until other code sets it. shell32 and user32 are
' declared to fetch and free file icons, and plain functions convert hotkey letters, file names
' and numbers. OpacityShow reads objXml when fading down, so that object must be loaded before it
' is called that way.
Imports System.Runtime.InteropServices

Module mdlEtc

#Region "Const"
    Public Const c_strXmlName As String = "MyPanelData.xml"
#End Region

#Region "protected"
    Public blnSound As Boolean
    Public intInfoTime As Short
    Public g_blnVisible As Boolean
    Public g_strStartPath As String
    Public g_MainForm As Form
    Public ntficoTaskIcon As NotifyIcon
    Public clsObCmenu As clsCmenu
    Public objXml As clsXml
    Public objRss As clsRss
    Public objRssLog As clsLog
#End Region

#Region "アイコンイメージの取得"
    ''' <summary>
    ''' Declared without Ansi or Unicode, so VB marshals the strings as ANSI and the string fields
    ''' of SHFILEINFO must use the same character size. The path goes as a plain LPStr, not copied back,
    ''' since Mono cuts a copied-back path with Japanese characters short and throws.
    ''' </summary>
    Declare Function SHGetFileInfo Lib "shell32.dll" _
    (<MarshalAs(UnmanagedType.LPStr)> ByVal pszPath As String, _
        ByVal dwFileAttributes As Integer, _
        ByRef psfi As SHFILEINFO, _
        ByVal cbFileInfo As Integer, _
        ByVal uFlags As Integer) As IntPtr

    ''' <summary>
    ''' Frees the icon handle that SHGetFileInfo hands back with SHGFI_ICON, once it has been drawn.
    ''' </summary>
    Declare Function DestroyIcon Lib "user32" (ByVal hIcon As IntPtr) As Integer

    ''' <summary>
    ''' Native layout that the API fills in place, so the field order must not change; the two
    ''' strings are fixed buffers of 260 and 80 characters, marshaled as ANSI to match the Declare
    ''' above.
    ''' </summary>
    Public Structure SHFILEINFO
        Public hIcon As IntPtr                       ' : アイコンのハンドル ICON
        Public iIcon As IntPtr                             ' : アイコンのインデックス番号
        Public dwAttributes As Integer         ' : ファイルの各種属性値
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure
    ' 定数
    Public Const SHGFI_ICON As Integer = 256
    ' ファイルのアイコンを取得する
    Public Const SHGFI_LARGEICON As Integer = 0
    ' 大きいアイコンを取得する
    Public Const SHGFI_SMALLICON As Integer = 1
    ' 小さいアイコンを取得する
#End Region

#Region "その他"
    ''' <summary>
    ''' Maps one letter of either case to its Keys value, which equals the uppercase ASCII code, so
    ''' "q" and "Q" both give 81; any other input, including "", Nothing or a longer string such as
    ''' "Q1", falls to Case Else and gives 0, meaning no key.
    ''' </summary>
    Public Function GetHotKeyValue(ByVal strValue As String) As Integer
        Select Case strValue
            Case "a", "A"
                Return System.Windows.Forms.Keys.A
            Case "b", "B"
                Return System.Windows.Forms.Keys.B
            Case "c", "C"
                Return System.Windows.Forms.Keys.C
            Case "d", "D"
                Return System.Windows.Forms.Keys.D
            Case "e", "E"
                Return System.Windows.Forms.Keys.E
            Case "f", "F"
                Return System.Windows.Forms.Keys.F
            Case "g", "G"
                Return System.Windows.Forms.Keys.G
            Case "h", "H"
                Return System.Windows.Forms.Keys.H
            Case "i", "I"
                Return System.Windows.Forms.Keys.I
            Case "j", "J"
                Return System.Windows.Forms.Keys.J
            Case "k", "K"
                Return System.Windows.Forms.Keys.K
            Case "l", "L"
                Return System.Windows.Forms.Keys.L
            Case "m", "M"
                Return System.Windows.Forms.Keys.M
            Case "n", "N"
                Return System.Windows.Forms.Keys.N
            Case "o", "O"
                Return System.Windows.Forms.Keys.O
            Case "p", "P"
                Return System.Windows.Forms.Keys.P
            Case "q", "Q"
                Return System.Windows.Forms.Keys.Q
            Case "r", "R"
                Return System.Windows.Forms.Keys.R
            Case "s", "S"
                Return System.Windows.Forms.Keys.S
            Case "t", "T"
                Return System.Windows.Forms.Keys.T
            Case "u", "U"
                Return System.Windows.Forms.Keys.U
            Case "v", "V"
                Return System.Windows.Forms.Keys.V
            Case "w", "W"
                Return System.Windows.Forms.Keys.W
            Case "x", "X"
                Return System.Windows.Forms.Keys.X
            Case "y", "Y"
                Return System.Windows.Forms.Keys.Y
            Case "z", "Z"
                Return System.Windows.Forms.Keys.Z
            Case Else
                Return 0 '相当するキーがない場合
        End Select
    End Function
    Public Function strConvFileName(ByVal strValue As String) As String
        strValue = strValue.Replace(".", "_")
        strValue = strValue.Replace("/", "_")
        strValue = strValue.Replace(":", "_")
        strValue = strValue.Replace("%", "_")
        strValue = strValue.Replace("&", "_")
        strValue = strValue.Replace("=", "_")
        strValue = strValue.Replace("?", "_")
        Return strValue
    End Function
    ''' <summary>
    ''' Treats an empty string as 0 instead of letting CInt throw, and Nothing too, since VB
    ''' compares it equal to ""; non-numeric text still throws, and halves round to even, so "2.5"
    ''' gives 2.
    ''' </summary>
    Function OrgCInt(ByVal strValue As String) As Integer
        If strValue = "" Then
            Return 0
        Else
            Return CInt(strValue)
        End If
    End Function
    ''' <summary>
    ''' Same empty-as-0 rule, but the value passes through Single before widening to Double, so
    ''' "0.7" comes back as about 0.699999988; OpacityShow scales by 10 and converts to Short, which
    ''' rounds it back to 7.
    ''' </summary>
    Function OrgCSng(ByVal strValue As String) As Double
        If strValue = "" Then
            Return 0
        Else
            Return CSng(strValue)
        End If
    End Function

    ''' <summary>
    ''' Shows the form, then steps Opacity in tenths with a 15 ms pause per step, blocking the
    ''' calling thread for the whole fade; opening climbs to 1.0, while the other branch descends
    ''' from 1.0 to the stored opacity and leaves the form shown.
    ''' </summary>
    Public Sub OpacityShow(ByVal blnOpen As Boolean, ByVal form As Form)
        Dim i As Short
        Dim shtStart As Short
        Dim shtEnd As Short

        If blnOpen = True Then  '開く場合
            ' Converting to Short rounds, so an opacity of 0.55 starts at 6 and the first step
            ' jumps to 0.6.
            shtStart = form.Opacity * 10
            shtEnd = 10
            ' From fully transparent it steps by 2, so an opacity of 0 goes 0, 0.2, 0.4 up to 1.0.
            If shtStart < 1 Then
                i = 2
            Else
                i = 1
            End If
        Else    '閉じる場合
            shtStart = 10
            ' An empty setting or one under 0.3 gives less than 3 and is replaced by 10, so the
            ' loop runs once at full opacity; "0.6" gives 6 and five steps: 1.0, 0.9, 0.8, 0.7,
            ' 0.6.
            shtEnd = OrgCSng(objXml.GetNodeValue("settings", "opacity", "value1")) * 10
            If shtEnd < 3 Then shtEnd = 10
            i = -1
        End If
        ' Show must come first so that each step is visible, and Refresh repaints at once because
        ' the sleeping thread handles no paint messages between steps.
        form.Show()
        For j As Short = shtStart To shtEnd Step i
            Threading.Thread.Sleep(15)
            form.Opacity = j * 0.1
            form.Refresh()
        Next

    End Sub
    '挿入ソート（昇順）
    Function Sort(ByVal strValue() As String, ByVal strSort() As String) As String()
        ' Sorts strValue by the parallel keys in strSort, swapping both in place, so strSort must
        ' be at least as long; keys compare as strings, so "10" comes before "9", and equal keys
        ' keep their order; values x,y,z with keys 3,1,2 end as y,z,x.
        Dim i, j As Short
        Dim tmp As String

        For i = 1 To strValue.Length - 1
            For j = i - 1 To 0 Step -1
                If strSort(j + 1) >= strSort(j) Then Exit For

                tmp = strValue(j + 1)
                strValue(j + 1) = strValue(j)
                strValue(j) = tmp

                tmp = strSort(j + 1)
                strSort(j + 1) = strSort(j)
                strSort(j) = tmp
            Next
        Next

        Return strValue
    End Function

#End Region

End Module
