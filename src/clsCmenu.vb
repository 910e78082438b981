' Builds an owner-drawn context menu that lists file shortcuts, then a separator, then four fixed
' commands, and sizes, paints and handles clicks on every item itself. SetMenuList reads three
' parallel arrays of path, text and sort key through objXml, sorts them by sort key, caps them at
' intMenuListMax and adds one MenuItem per entry wired to this class's MeasureItem, DrawItem and
' Click handlers. The handlers share intMenuCnt and strMenuPathBox: an item index below intMenuCnt
' is a shortcut, intMenuCnt is the separator, and intMenuCnt + 1 to + 4 are the fixed commands.
' SetMenuList must run before the menu is shown, because the handlers read the state it sets.
Option Explicit On
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Public Class clsCmenu
    ''' <summary>
    ''' The menu passed to the constructor; SetMenuList clears it and refills it on every call.
    ''' </summary>
    Private CMenu As ContextMenu
    ''' <summary>
    ''' Parallel arrays: entry i of each describes the same shortcut, and after sorting, entry i
    ''' belongs to the menu item at index i.
    ''' </summary>
    Private strMenuSortBox() As String
    Private strMenuTextBox() As String
    Private strMenuPathBox() As String
    Private intMenuCnt As Short
    Private Const strSeparator As String = vbTab
    ''' <summary>
    ''' Upper limit on shortcut items; entries past this after sorting are not added to the menu.
    ''' </summary>
    Private Const intMenuListMax As Short = 50
    ''' <summary>
    ''' Pixel sizes used by both the measure and draw handlers, so changing one changes layout in
    ''' both.
    ''' </summary>
    Private Const intMenuH As Short = 22
    Private Const intSeparatorH As Short = 5
    ''' <summary>
    ''' Width of the gray strip on the left of each item, behind the icon.
    ''' </summary>
    Private Const intLeftLineW As Short = 26
    Private Const intIconW As Short = 20
    Private Const intIconH As Short = 20
    Public Sub New(ByVal p_CMenu As ContextMenu)
        CMenu = p_CMenu
    End Sub
    ''' <summary>
    ''' Rebuilds the whole menu from the stored shortcut data and resets intMenuCnt, which the draw
    ''' and click handlers rely on.
    ''' </summary>
    Public Sub SetMenuList()
        CMenu.MenuItems.Clear()

        strMenuPathBox = objXml.GetKeyValueArray("shortcuts", "sort")
        strMenuTextBox = objXml.GetNodeValueArray("shortcuts", "text", "sort")
        strMenuSortBox = objXml.GetNodeValueArray("shortcuts", "sort", "sort")

        ' With no sort data the count is zero, so the sort and add loops do not run and only the
        ' separator and fixed commands appear.
        If strMenuSortBox Is Nothing Then
            intMenuCnt = 0
        Else
            intMenuCnt = strMenuSortBox.Length
        End If
        Dim MenuItem As MenuItem
        Dim intMenuBox As Short
        Dim c As Short
        Dim j As Short
        Dim strSwap As String

        '-------------------------------------------------------------------------------------
        '【表示メニュー数】
        If intMenuCnt > intMenuListMax Then
            ' More than 50 shortcuts: all of them are still sorted, but only the first 50 are
            ' added.
            intMenuBox = intMenuListMax
        Else
            ' Pads the sort array to 50 slots; the extra slots hold Nothing and are never read by
            ' the sort, which stops at intMenuCnt - 1.
            ReDim Preserve strMenuSortBox(intMenuListMax - 1)
            intMenuBox = intMenuCnt
        End If

        '-------------------------------------------------------------------------------------
        '【sortを使用してソートする】
        For c = 1 To intMenuCnt - 1
            ' Insertion sort on the OrgCInt value of the sort key, moving path, text and key
            ' together so the arrays stay aligned. The inner loop stops as soon as order holds, so
            ' equal keys keep their order. Keys 3,1,2 give 1,3,2 after c = 1 and 1,2,3 after c =
            ' 2.
            For j = c - 1 To 0 Step -1
                If OrgCInt(strMenuSortBox(j + 1)) >= OrgCInt(strMenuSortBox(j)) Then
                    Exit For
                End If

                strSwap = strMenuPathBox(j + 1)
                strMenuPathBox(j + 1) = strMenuPathBox(j)
                strMenuPathBox(j) = strSwap

                strSwap = strMenuTextBox(j + 1)
                strMenuTextBox(j + 1) = strMenuTextBox(j)
                strMenuTextBox(j) = strSwap

                strSwap = strMenuSortBox(j + 1)
                strMenuSortBox(j + 1) = strMenuSortBox(j)
                strMenuSortBox(j) = strSwap
            Next
        Next

        '-------------------------------------------------------------------------------------
        '【メニューを追加】
        For c = 0 To intMenuBox - 1
            ' Every item is owner-drawn, so Windows asks MenuItem_MeasureItem for its size and
            ' MenuItem_DrawItem to paint it.
            MenuItem = New MenuItem(strMenuTextBox(c))
            MenuItem.OwnerDraw = True
            AddHandler MenuItem.MeasureItem, AddressOf MenuItem_MeasureItem
            AddHandler MenuItem.DrawItem, AddressOf MenuItem_DrawItem
            AddHandler MenuItem.Click, AddressOf MenuItem_Click
            CMenu.MenuItems.Add(MenuItem)
        Next
        ' From here on intMenuCnt counts the shortcuts in the menu, at most intMenuListMax.
        intMenuCnt = intMenuBox
        ' The separator is an ordinary item whose text is a tab; the handlers recognise it only by
        ' comparing text with strSeparator.
        MenuItem = New MenuItem(strSeparator)
        MenuItem.OwnerDraw = True
        AddHandler MenuItem.MeasureItem, AddressOf MenuItem_MeasureItem
        AddHandler MenuItem.DrawItem, AddressOf MenuItem_DrawItem
        AddHandler MenuItem.Click, AddressOf MenuItem_Click
        CMenu.MenuItems.Add(MenuItem)

        ' The four fixed items must stay in this order, because the handlers pick them by index
        ' intMenuCnt + 1 to intMenuCnt + 4.
        MenuItem = New MenuItem("設定")
        MenuItem.OwnerDraw = True
        AddHandler MenuItem.MeasureItem, AddressOf MenuItem_MeasureItem
        AddHandler MenuItem.DrawItem, AddressOf MenuItem_DrawItem
        AddHandler MenuItem.Click, AddressOf MenuItem_Click
        CMenu.MenuItems.Add(MenuItem)

        MenuItem = New MenuItem("ＲＳＳリーダ")
        MenuItem.OwnerDraw = True
        AddHandler MenuItem.MeasureItem, AddressOf MenuItem_MeasureItem
        AddHandler MenuItem.DrawItem, AddressOf MenuItem_DrawItem
        AddHandler MenuItem.Click, AddressOf MenuItem_Click
        CMenu.MenuItems.Add(MenuItem)

        MenuItem = New MenuItem("スケジューラ")
        MenuItem.OwnerDraw = True
        AddHandler MenuItem.MeasureItem, AddressOf MenuItem_MeasureItem
        AddHandler MenuItem.DrawItem, AddressOf MenuItem_DrawItem
        AddHandler MenuItem.Click, AddressOf MenuItem_Click
        CMenu.MenuItems.Add(MenuItem)

        MenuItem = New MenuItem("終了")
        MenuItem.OwnerDraw = True
        AddHandler MenuItem.MeasureItem, AddressOf MenuItem_MeasureItem
        AddHandler MenuItem.DrawItem, AddressOf MenuItem_DrawItem
        AddHandler MenuItem.Click, AddressOf MenuItem_Click
        CMenu.MenuItems.Add(MenuItem)

    End Sub
    ''' <summary>
    ''' Reports item size: width is the measured text plus any shortcut-key text, plus the icon
    ''' width, plus 30 pixels of padding.
    ''' </summary>
    Private Sub MenuItem_MeasureItem(ByVal sender As Object, ByVal e As MeasureItemEventArgs)
        Dim MenuItem As MenuItem = DirectCast(sender, MenuItem)

        Dim Text As String = MenuItem.Text
        ' Shortcut-key text is measured the same way MenuItem_DrawItem draws it, so the measured
        ' width fits the drawn text.
        If MenuItem.ShowShortcut And MenuItem.Shortcut <> Shortcut.None Then
            Text &= " " & TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(CType(MenuItem.Shortcut, Keys))
        End If

        Dim sf As New StringFormat()
        sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show

        e.ItemWidth = CInt(e.Graphics.MeasureString(Text, SystemInformation.MenuFont, Integer.MaxValue, sf).Width + intIconW + 30)
        sf.Dispose()

        ' The separator gets 5 pixels of height, every other item 22.
        If MenuItem.Text = strSeparator Then
            e.ItemHeight = intSeparatorH
        Else
            e.ItemHeight = intMenuH
        End If
    End Sub

    ''' <summary>
    ''' Paints one item: background and left strip by state, then the icon, then the text and any
    ''' shortcut key.
    ''' </summary>
    Private Sub MenuItem_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        Dim MenuItem As MenuItem = DirectCast(sender, MenuItem)
        Dim b As Brush = Nothing
        Dim hImg As IntPtr
        Dim sfi As New SHFILEINFO
        Dim Path As String
        Dim intMenuIndex As Short
        ' Icon box at 2 pixels from the left, centred vertically; for a 22-pixel item the top is
        ' Top + (22 - 20) \ 2 = Top + 1.
        Dim rc As Rectangle = New Rectangle(e.Bounds.Left + 2, e.Bounds.Top + (e.Bounds.Height - intIconH) \ 2, intIconW, intIconH)

        Dim SolidBrushWhite As SolidBrush = New SolidBrush(Color.White)
        Dim SolidBrushGray As SolidBrush = New SolidBrush(Color.LightGray)

        ' Selected items use the system highlight colours; the separator is never drawn as
        ' selected.
        If (e.State And DrawItemState.Selected) > 0 And Not MenuItem.Text = strSeparator Then
            ' 選択処理
            e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
            e.Graphics.FillRectangle(SolidBrushGray, e.Bounds.Left, e.Bounds.Top, intLeftLineW, intMenuH)
            b = New SolidBrush(SystemColors.HighlightText)
        ElseIf (e.State And DrawItemState.Selected) <= 0 And Not MenuItem.Text = strSeparator Then
            ' 背景処理
            e.Graphics.FillRectangle(SolidBrushWhite, e.Bounds)
            e.Graphics.FillRectangle(SolidBrushGray, e.Bounds.Left, e.Bounds.Top, intLeftLineW, intMenuH)
            b = New SolidBrush(SystemColors.MenuText)
        ElseIf MenuItem.Text = strSeparator Then
            e.Graphics.FillRectangle(SolidBrushWhite, e.Bounds)
            e.Graphics.FillRectangle(SolidBrushGray, e.Bounds.Left, e.Bounds.Top, intLeftLineW, intSeparatorH)

            ' The separator line starts 31 pixels in, past the strip plus a 5-pixel gap, ends 5
            ' pixels before the right edge, and lies on the item's top row.
            Dim lpFrom As PointF = New PointF(e.Bounds.Left + intLeftLineW + intSeparatorH, e.Bounds.Y)
            Dim lpTo As PointF = New PointF(e.Bounds.Right - intSeparatorH, lpFrom.Y)
            e.Graphics.DrawLine(Pens.DarkGray, lpFrom, lpTo)

        End If

        If MenuItem.Text <> strSeparator Then
            intMenuIndex = MenuItem.Index
            ' Shortcut items take their icon from the file at the matching path; the fixed items
            ' use bitmaps embedded in the assembly.
            If intMenuIndex < intMenuCnt Then
                Path = strMenuPathBox(intMenuIndex)
                ' SHGetFileInfo with SHGFI_ICON fills sfi.hIcon with the shell icon for the path;
                ' a zero result means no icon, and nothing is drawn.
                hImg = SHGetFileInfo(Path, 0, sfi, Marshal.SizeOf(sfi), SHGFI_ICON)
                If Not hImg.Equals(IntPtr.Zero) Then
                    Dim bmp As Bitmap = Icon.FromHandle(sfi.hIcon).ToBitmap()
                    e.Graphics.DrawImage(bmp, rc)
                    bmp.Dispose()
                    ' The icon handle from SHGetFileInfo belongs to the caller, so it is released
                    ' once the bitmap copy has been drawn.
                    DestroyIcon(sfi.hIcon)
                End If
            Else
                Dim objAsm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
                ' Index intMenuCnt is the separator and matches no case here.
                Select Case MenuItem.Index
                    Case intMenuCnt + 1
                        Dim bmp As New Bitmap(objAsm.GetManifestResourceStream("MyPanel.settings1.bmp"))
                        e.Graphics.DrawImage(bmp, rc)
                        bmp.Dispose()
                    Case intMenuCnt + 2
                        Dim bmp As New Bitmap(objAsm.GetManifestResourceStream("MyPanel.rss1.bmp"))
                        e.Graphics.DrawImage(bmp, rc)
                        bmp.Dispose()
                    Case intMenuCnt + 3
                        Dim bmp As New Bitmap(objAsm.GetManifestResourceStream("MyPanel.alarm1.bmp"))
                        e.Graphics.DrawImage(bmp, rc)
                        bmp.Dispose()
                    Case intMenuCnt + 4
                        Dim bmp As New Bitmap(objAsm.GetManifestResourceStream("MyPanel.exit1.bmp"))
                        e.Graphics.DrawImage(bmp, rc)
                        bmp.Dispose()
                End Select
            End If
        End If

        If MenuItem.Text <> strSeparator Then
            Dim sf As New StringFormat()
            sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show

            ' Vertical offset that centres the menu font in the item; the text starts at the same
            ' 31-pixel indent as the separator line.
            Dim z As Integer = (e.Bounds.Height - SystemInformation.MenuFont.Height) \ 2
            e.Graphics.DrawString(MenuItem.Text, SystemInformation.MenuFont, b, e.Bounds.Left + intLeftLineW + intSeparatorH, e.Bounds.Top + z, sf)

            If MenuItem.ShowShortcut And MenuItem.Shortcut <> Shortcut.None Then
                Dim shortcutString As String = TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(CType(MenuItem.Shortcut, Keys))
                Dim w As Integer = CInt(e.Graphics.MeasureString(shortcutString, SystemInformation.MenuFont, Integer.MaxValue, sf).Width)
                ' The shortcut key is right-aligned, ending 24 pixels before the item's right
                ' edge.
                e.Graphics.DrawString(shortcutString, SystemInformation.MenuFont, b, e.Bounds.Right - w - 24, e.Bounds.Top + z, sf)
            End If
            sf.Dispose()
        End If

        ' b stays Nothing for the separator, which draws no text.
        If Not b Is Nothing Then
            b.Dispose()
        End If
        SolidBrushWhite.Dispose()
        SolidBrushGray.Dispose()
    End Sub

    ''' <summary>
    ''' Opens a shortcut's file, or runs the fixed command that matches the item index.
    ''' </summary>
    Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim MenuItem As MenuItem = DirectCast(sender, MenuItem)

        ' Before Process.Start, a missing file only shows a warning naming the path, and nothing
        ' is launched.
        If MenuItem.Index < intMenuCnt Then
            If Not IO.File.Exists(strMenuPathBox(MenuItem.Index)) Then
                MsgBox(strMenuPathBox(MenuItem.Index) & "が見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Exit Sub
            End If
            Process.Start(strMenuPathBox(MenuItem.Index))
        Else
            ' Each dialog is modal and disposed once it closes; clicking the separator at
            ' intMenuCnt does nothing.
            Select Case MenuItem.Index
                Case intMenuCnt + 1
                    Dim Form As New frmSetting
                    Form.ShowDialog()
                    Form.Dispose()
                Case intMenuCnt + 2
                    Dim Form As New frmRss
                    Form.ShowDialog()
                    Form.Dispose()
                Case intMenuCnt + 3
                    Dim Form As New frmSchedule
                    Form.ShowDialog()
                    Form.Dispose()
                Case intMenuCnt + 4
                    ' The exit item closes g_MainForm rather than acting on this menu.
                    g_MainForm.Close()
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Removes the entry at intIndex from the three parallel arrays by shifting every later entry
    ''' down one slot.
    ''' </summary>
    Private Sub MenuDelete(ByVal intIndex As Short)
        Dim i As Short
        For i = intIndex To strMenuTextBox.Length - 2
            strMenuTextBox(i) = strMenuTextBox(i + 1)
            strMenuPathBox(i) = strMenuPathBox(i + 1)
            strMenuSortBox(i) = strMenuSortBox(i + 1)
        Next
        ReDim Preserve strMenuTextBox(strMenuTextBox.Length - 1)
        ReDim Preserve strMenuPathBox(strMenuPathBox.Length - 1)
        ReDim Preserve strMenuSortBox(strMenuSortBox.Length - 1)
    End Sub
End Class
