''' <summary>
''' スタートメニュー設定クラス
''' </summary>
Partial Public Class clsMenuListbox 'Listbox拡張用

    Private Listbox As ListBox 'リストボックスをプロパティに登録
    ''' <summary>
    ''' The four arrays are parallel: element i of each describes the same entry, and every reorder,
    ''' insert or delete moves all four together.
    ''' </summary>
    Private strMenuSortBox() As String 'メニューのソート
    Private strMenuTextBox() As String 'メニューの表題
    Private strMenuPathBox() As String 'メニューの実行ファイルパス
    Private strMenuFrequencyBox() As String ' 使用頻度
    Private intMenuCnt As Short 'メニューの登録数
    ''' <summary>
    ''' Caps both how many entries are listed and how many MenuAdd accepts.
    ''' </summary>
    Private Const intMenuListMax As Integer = 50 'メニューの登録最大数
    Private Const intMenuH As Integer = 18
    Private Const intIconW As Integer = 18 'アイコン幅
    Private Const intIconH As Integer = 18 'アイコン高

    Public Sub New(ByVal p_Listbox As ListBox)
        Listbox = p_Listbox
        ' OwnerDrawVariable makes the list raise MeasureItem and DrawItem, which this class
        ' handles to draw an icon before each label.
        p_Listbox.DrawMode = DrawMode.OwnerDrawVariable
        AddHandler p_Listbox.DrawItem, AddressOf Listbox_DrawItem
        AddHandler p_Listbox.MeasureItem, AddressOf Listbox_MeasureItem
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the arrays: it can reload them from the shortcuts XML, sorts them by
    ''' sort value, lists at most 50 entries and renumbers their sort values from 0.
    ''' </summary>
    Public Sub SetMenuList(ByVal blnXmlRead As Boolean)
        'スタートメニュー表示＆並び替え
        Dim intIndex As Short
        Dim intMenuItemCnt As Short
        Dim cnt1 As Short, cnt2 As Short
        Dim strSwap As String
        Listbox.Items.Clear()
        If blnXmlRead Then
            ' All four arrays are read ordered by the sort key, and the sort below assumes each is
            ' at least as long as strMenuSortBox.
            strMenuPathBox = objXml.GetKeyValueArray("shortcuts", "sort") '値
            strMenuTextBox = objXml.GetNodeValueArray("shortcuts", "text", "sort") 'ラベル
            strMenuSortBox = objXml.GetNodeValueArray("shortcuts", "sort", "sort")
            strMenuFrequencyBox = objXml.GetNodeValueArray("shortcuts", "frequency", "sort")
        End If
        If strMenuSortBox Is Nothing Then
            intMenuCnt = 0
        Else
            intMenuCnt = strMenuSortBox.Length
        End If
        If intMenuCnt > intMenuListMax Then
            intMenuItemCnt = intMenuListMax
        Else
            intMenuItemCnt = intMenuCnt
        End If
        'ここから並び替え
        For cnt1 = 1 To intMenuCnt - 1
            For cnt2 = cnt1 - 1 To 0 Step -1
                ' This is an insertion sort on the numeric sort value: each entry moves left,
                ' swapping all four arrays, until its left neighbour is not larger, so equal
                ' values keep their order. For example, A,B,C with sort values 2,0,1 ends as B,C,A
                ' with 0,1,2.
                If OrgCInt(strMenuSortBox(cnt2 + 1)) >= OrgCInt(strMenuSortBox(cnt2)) Then
                    Exit For
                End If
                strSwap = strMenuPathBox(cnt2 + 1)
                strMenuPathBox(cnt2 + 1) = strMenuPathBox(cnt2)
                strMenuPathBox(cnt2) = strSwap
                strSwap = strMenuTextBox(cnt2 + 1)
                strMenuTextBox(cnt2 + 1) = strMenuTextBox(cnt2)
                strMenuTextBox(cnt2) = strSwap
                strSwap = strMenuSortBox(cnt2 + 1)
                strMenuSortBox(cnt2 + 1) = strMenuSortBox(cnt2)
                strMenuSortBox(cnt2) = strSwap
                strSwap = strMenuFrequencyBox(cnt2 + 1)
                strMenuFrequencyBox(cnt2 + 1) = strMenuFrequencyBox(cnt2)
                strMenuFrequencyBox(cnt2) = strSwap
            Next
        Next cnt1

        ' Listed entries get sort values 0,1,2,... so that list index, array index and sort value
        ' agree for MoveUp and MoveDown.
        For intIndex = 0 To intMenuItemCnt - 1
            Listbox.Items.Add(strMenuTextBox(intIndex))
            strMenuSortBox(intIndex) = intIndex.ToString
        Next
    End Sub

    ''' <summary>
    ''' Every row is the list's full width and 18 pixels high, matching the icon size.
    ''' </summary>
    Private Sub Listbox_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        '横幅・高さを指定
        e.ItemWidth = Listbox.Width
        e.ItemHeight = intMenuH
    End Sub

    Private Sub Listbox_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim fgbrush As Brush
        Dim strTempValue As String
        Dim intCurrent As Short
        Dim strFileName As String
        Dim shfi As New SHFILEINFO
        Dim hImg As IntPtr
        e.DrawBackground()
        '選択されている場合は文字色を白に
        If (e.State And DrawItemState.Selected) <> 0 Then
            ' The selected row uses the foreground colour supplied by the event; other rows use
            ' black.
            fgbrush = New SolidBrush(e.ForeColor)
        Else
            fgbrush = New SolidBrush(Color.Black)
        End If
        ' Index is -1 when the list has no items, and then only the background is drawn.
        intCurrent = e.Index
        If intCurrent >= 0 Then
            strFileName = strMenuPathBox(intCurrent)
            'アイコン読み込み（SHGFI_ICON）
            hImg = SHGetFileInfo(strFileName, 0, shfi, System.Runtime.InteropServices.Marshal.SizeOf(shfi), SHGFI_ICON)
            ' SHGetFileInfo returns zero on failure, and the row is then drawn with text only.
            If Not (hImg.Equals(IntPtr.Zero)) Then
                Dim img As Bitmap = Icon.FromHandle(shfi.hIcon).ToBitmap
                e.Graphics.DrawImage(img, e.Bounds.X, e.Bounds.Y, intIconW, intIconH)
                img.Dispose()
                ' With SHGFI_ICON the caller owns the returned icon handle, so it is destroyed
                ' once it has been copied into the bitmap.
                DestroyIcon(shfi.hIcon)
            End If
            'テキスト描画
            strTempValue = CType(sender, ListBox).Items(e.Index).ToString
            ' Text starts 23 pixels in, leaving a 5-pixel gap after the 18-pixel icon.
            e.Graphics.DrawString(strTempValue, e.Font, fgbrush, 23 + e.Bounds.X, e.Bounds.Y)
        End If
        fgbrush.Dispose()

    End Sub

    ''' <summary>
    ''' Swaps the sort values of this entry and the one above, and SetMenuList then re-sorts so the
    ''' two exchange places. For example, sort values 0,1,2 with MoveUp(2) become 0,2,1, and the
    ''' third entry moves to second place. intIndex must be at least 1.
    ''' </summary>
    Public Sub MoveUp(ByVal intIndex As Short)
        Dim strTempValue As String
        strTempValue = strMenuSortBox(intIndex)
        strMenuSortBox(intIndex) = strMenuSortBox(intIndex - 1)
        strMenuSortBox(intIndex - 1) = strTempValue
        SetMenuList(False)
    End Sub

    ''' <summary>
    ''' This mirrors MoveUp, so intIndex must be below the last index for intIndex + 1 to exist.
    ''' </summary>
    Public Sub MoveDown(ByVal intIndex As Short)
        Dim strTempValue As String
        strTempValue = strMenuSortBox(intIndex)
        strMenuSortBox(intIndex) = strMenuSortBox(intIndex + 1)
        strMenuSortBox(intIndex + 1) = strTempValue
        SetMenuList(False)
    End Sub

    ''' <summary>
    ''' Appends the entry to all four arrays with the new length as its sort value, which is above
    ''' the values SetMenuList assigned, so the entry sorts last; its frequency starts at "99".
    ''' </summary>
    Public Sub MenuAdd(ByVal strText As String, ByVal strPath As String)
        If strMenuTextBox.Length >= intMenuListMax Then
            MsgBox("登録可能サイズを超えています。", MsgBoxStyle.Exclamation, "エラー")
        Else
            ReDim Preserve strMenuTextBox(strMenuTextBox.Length)
            ReDim Preserve strMenuPathBox(strMenuPathBox.Length)
            ReDim Preserve strMenuSortBox(strMenuSortBox.Length)
            ReDim Preserve strMenuFrequencyBox(strMenuFrequencyBox.Length)
            strMenuTextBox(strMenuTextBox.Length - 1) = strText
            strMenuPathBox(strMenuTextBox.Length - 1) = strPath
            strMenuSortBox(strMenuSortBox.Length - 1) = strMenuSortBox.Length
            strMenuFrequencyBox(strMenuFrequencyBox.Length - 1) = "99"
            SetMenuList(False)
        End If
    End Sub

    ''' <summary>
    ''' Out-of-range indexes are ignored; otherwise later entries shift down one slot and every
    ''' array shrinks by one, so deleting the only entry leaves empty arrays.
    ''' </summary>
    Public Sub MenuDelete(ByVal intIndex As Short)
        Dim cnt As Short
        If intIndex < 0 Or intIndex > strMenuTextBox.Length - 1 Then Exit Sub
        For cnt = intIndex To strMenuTextBox.Length - 2
            strMenuTextBox(cnt) = strMenuTextBox(cnt + 1)
            strMenuPathBox(cnt) = strMenuPathBox(cnt + 1)
            strMenuSortBox(cnt) = strMenuSortBox(cnt + 1)
            strMenuFrequencyBox(cnt) = strMenuFrequencyBox(cnt + 1)
        Next
        ReDim Preserve strMenuTextBox(strMenuTextBox.Length - 2)
        ReDim Preserve strMenuPathBox(strMenuPathBox.Length - 2)
        ReDim Preserve strMenuSortBox(strMenuSortBox.Length - 2)
        ReDim Preserve strMenuFrequencyBox(strMenuFrequencyBox.Length - 2)
        SetMenuList(False)
    End Sub

    ''' <summary>
    ''' ReDim to -1 leaves zero-length arrays rather than Nothing, so Length still works in the
    ''' other members.
    ''' </summary>
    Public Sub AllMenuDelete()
        ReDim Preserve strMenuTextBox(-1)
        ReDim Preserve strMenuPathBox(-1)
        ReDim Preserve strMenuSortBox(-1)
        ReDim Preserve strMenuFrequencyBox(-1)
        SetMenuList(False)
    End Sub

    ''' <summary>
    ''' Registers each .lnk file directly inside the folder through ScFileReg; subfolders are not
    ''' searched, and a missing or empty folder registers nothing.
    ''' </summary>
    Public Sub ImpShortcut(ByVal strImportPath As String)
        Dim strFile() As String
        Dim iFileCount As Integer
        If IO.Directory.Exists(strImportPath) = True Then
            strFile = IO.Directory.GetFiles(strImportPath, "*.lnk")
            For iFileCount = 0 To UBound(strFile)
                ScFileReg(strFile(iFileCount))
            Next iFileCount
        End If
    End Sub

    ''' <summary>
    ''' Changes only the label and path; position, sort value and frequency stay as they are.
    ''' </summary>
    Public Sub SetMenuItem(ByVal intIndex As Short, ByVal strText As String, ByVal strPath As String)
        If intIndex < 0 Or intIndex > strMenuTextBox.Length - 1 Then Exit Sub
        strMenuTextBox(intIndex) = strText
        strMenuPathBox(intIndex) = strPath
        SetMenuList(False)
    End Sub

    ''' <summary>
    ''' Passes each entry's path, label, sort value and frequency to objXml.InsUpSctItem in array
    ''' order.
    ''' </summary>
    Public Sub UpdateXml()
        ' Xmlに登録
        Dim cnt As Short
        For cnt = 0 To strMenuTextBox.Length - 1
            objXml.InsUpSctItem(strMenuPathBox(cnt), _
                                strMenuTextBox(cnt), _
                                strMenuSortBox(cnt), _
                                strMenuFrequencyBox(cnt))
        Next
    End Sub

    ''' <summary>
    ''' Indexes are array positions, which after SetMenuList match list box positions.
    ''' </summary>
    Default ReadOnly Property GetMenuName(ByVal intIndex As Short) As String
        Get
            Return strMenuTextBox(intIndex)
        End Get
    End Property

    ReadOnly Property GetMenuPath(ByVal intIndex As Short) As String
        Get
            Return strMenuPathBox(intIndex)
        End Get
    End Property

    ReadOnly Property GetLength()
        Get
            Return strMenuTextBox.Length
        End Get
    End Property

    ReadOnly Property GetMaxLength()
        Get
            Return intMenuListMax
        End Get
    End Property
End Class
