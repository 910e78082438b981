' Edits a set of RSS feed entries held by objXml under "rss", showing them either as a tree of
' group folders or as a numbered list. On load, ReadRssData copies each field into one of nine
' parallel arrays, and SetTreeView and SetListView build both views from them. Selecting in either
' view follows the same order: validate with InputCheck, save the boxes into the arrays at the old
' index with BoxUpdate, sync the old node and row, then find the new index and fill the boxes with
' SetValueControl. Add, delete and move change the arrays in place. Nothing is written back until
' cmdReg_Click clears the "rss" items and reinserts every entry. objRss.blnRssProcessing is set on
' load and cleared by the close button.
Imports System.Reflection

Public Class frmRss
    '順番表示時に使用する項目用の変数（フォームレベル：Xmlファイルから読み込み）
    Private strGroupBox() As String
    ''' <summary>
    ''' Together with strGroupBox above, these arrays are parallel: position i in each holds one
    ''' field of the same entry, so every add, delete and swap below touches all nine at the same
    ''' index, and strSortBox(i) is kept as the text of i + 1.
    ''' </summary>
    Private strTitleBox() As String
    Private strUrlBox() As String
    Private strGetInfoNodeBox() As String
    Private strGetCatBox() As String
    Private strCatNodeBox() As String
    Private strSortBox() As String
    Private strSetBox() As String
    Private strStatusBox() As String

    '選択されているノード・リストビューアイテム（フォームレベル）
    Private NodeSelect As TreeNode
    ''' <summary>
    ''' NodeSelect and lsvSelect are the node and list row painted blue as the current entry, and
    ''' intSelectIndex is its array position, with -1 meaning nothing is being edited; most handlers
    ''' check these before acting.
    ''' </summary>
    Private lsvSelect As ListViewItem

    '選択されているXmlの値のインデックス
    Private intSelectIndex As Int16

    '画像リスト
    Private ImgList As ImageList

    Private Sub frmRss_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'キーボードのショートカットの検証を行うフラグを立てる
        objRss.blnRssProcessing = True

        'ツリービュー用の画像セット
        Dim asm As Assembly = Assembly.GetExecutingAssembly
        ' Image 0 is the feed icon and image 1 the folder icon; SetTreeView and TreeViewNodeUp
        ' pass these indexes when they build folder and feed nodes, so the order of the two Add
        ' calls matters.
        ImgList = New ImageList()
        ImgList.Images.Add(New Bitmap(asm.GetManifestResourceStream("MyPanel.rss1.bmp")))
        ImgList.Images.Add(New Bitmap(asm.GetManifestResourceStream("MyPanel.folder.bmp")))
        trvRss.ImageList = ImgList

        'コンボボックスのスタイル設定
        cmbGetInfo.DropDownStyle = ComboBoxStyle.DropDownList
        ' Both combos take only items the code adds, which is what lets BoxUpdate and
        ' SetValueControl treat their SelectedItem as one of the known strings.
        cmbCategory.DropDownStyle = ComboBoxStyle.DropDownList

        'リストビュー設定
        lsvRss.FullRowSelect = True
        lsvRss.GridLines = True
        lsvRss.View = View.Details
        lsvRss.MultiSelect = False
        ' Column 0 holds the sort number and column 1 the title; the selection handlers identify
        ' an entry by matching these two texts.
        lsvRss.Columns.Add("順番", 60, HorizontalAlignment.Center)
        lsvRss.Columns.Add("タイトル名", 108, HorizontalAlignment.Left)

        'ボックス初期設定
        txtUrl.Enabled = False

        'オブジェクト初期化
        intSelectIndex = -1

        'Xmlファイルから読み込んだ値でツリービューとリストビューを生成
        ReadRssData()
        ' Both builders read the arrays that ReadRssData has just filled, so the read must come
        ' first.
        SetTreeView()
        SetListView()

        'グループラジオボタンをON
        rdbGroupMode.Checked = True
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:ReadRssData 
    '　機能        　:Rss関連の値読み込み
    '　内容        　:Xmlファイルに記録されているRss関連の値を
    '　　　　　　　　:前方配列に格納し、連番を振る
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/03/19
    '-------------------------------------------------------
    Private Sub ReadRssData()
        ' Each call asks objXml for a different field of the "rss" items with "sort" as the third
        ' argument, and the URL comes from GetKeyValueArray; the rest of the form assumes the nine
        ' results line up position by position and have equal length.
        strGroupBox = objXml.GetNodeValueArray("rss", "group", "sort")
        strTitleBox = objXml.GetNodeValueArray("rss", "title", "sort")
        strUrlBox = objXml.GetKeyValueArray("rss", "sort")
        strGetInfoNodeBox = objXml.GetNodeValueArray("rss", "getinfonode", "sort")
        strGetCatBox = objXml.GetNodeValueArray("rss", "getcat", "sort")
        strCatNodeBox = objXml.GetNodeValueArray("rss", "catnode", "sort")
        strSortBox = objXml.GetNodeValueArray("rss", "sort", "sort")
        strSetBox = objXml.GetNodeValueArray("rss", "set", "sort")
        strStatusBox = objXml.GetNodeValueArray("rss", "status", "sort")
        ' Renumbering right after the read makes the sort numbers match array positions before
        ' either view is built.
        SeaqNumber()
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:SeaqNumber 
    '　機能        　:連番の割り当て
    '　内容        　:連番の割り当てを行う
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:Xmlファイルへの登録後、レジストリ中の連番の意味がなくなるため
    '　　　　　　　　:再度連番割り当て
    '　エラー        :なし
    '　作成日      　:11/04/02
    '-------------------------------------------------------
    Private Sub SeaqNumber()
        ' The sort only reorders strSortBox itself; every value is then overwritten with its
        ' position plus one, so the result is always 1..n. For example, {"1","3","4"} left after a
        ' delete becomes {"1","2","3"}, and the other arrays are not reordered.
        Array.Sort(strSortBox)
        For intTemp As Int16 = 0 To strSortBox.Length - 1
            ' intTemp + 1 is stored as text in the string array, which is the form SetListView and
            ' the row lookups compare against.
            strSortBox(intTemp) = intTemp + 1
        Next intTemp
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:SetTreeView 
    '　機能        　:ツリービューのセット
    '　内容        　:読み込んだＲｓｓのURLを元にツリービュー生成
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/03/18
    '-------------------------------------------------------
    Private Sub SetTreeView()
        ' The tree is rebuilt from scratch, so any node references held from before no longer
        ' belong to it.
        trvRss.Nodes.Clear()

        'フォルダノードがなければグループボックスの内容を元に生成
        Dim blnCheck As Boolean
        Dim tvnBace As TreeNode
        ' The first pass creates one folder per distinct non-empty group, in order of first
        ' appearance. For example, groups {"News","","News","Tech"} give the folders News and
        ' Tech.
        For intTemp1 As Int16 = 0 To strGroupBox.Length - 1
            blnCheck = False
            For intTemp2 As Int16 = 0 To trvRss.Nodes.Count - 1
                tvnBace = trvRss.Nodes(intTemp2)
                If strGroupBox(intTemp1) = tvnBace.Text Then
                    blnCheck = True
                End If
            Next intTemp2
            ' blnCheck records whether a folder with this text already exists; empty group names
            ' never get a folder.
            If blnCheck = False And strGroupBox(intTemp1).Length > 0 Then
                trvRss.Nodes.Add(New TreeNode(strGroupBox(intTemp1), 1, 1))
            End If
        Next intTemp1

        'リンクノードをフォルダノードの下に格納
        '※リンクノードは二巡するのは1回目にフォルダノードの下のリンクノードを作成し、
        '　2回目にフォルダノード配下以外のノードを作成するため
        For intTemp1 As Int16 = 0 To 1
            ' Pass 0 puts each grouped title under its folder. Pass 1 adds ungrouped titles at the
            ' root, after all folders, so in the example above the "" entry becomes the last root
            ' node.
            For intTemp2 As Int16 = 0 To strTitleBox.Length - 1
                If intTemp1 = 0 Then
                    For intTemp3 As Int16 = 0 To trvRss.Nodes.Count - 1
                        tvnBace = trvRss.Nodes(intTemp3)
                        ' strGroupBox is indexed by the title loop's position, so the two arrays
                        ' must be the same length.
                        If strGroupBox(intTemp2) <> "" And strGroupBox(intTemp2) = tvnBace.Text Then
                            tvnBace.Nodes.Add(New TreeNode(strTitleBox(intTemp2), 0, 0))
                        End If
                    Next intTemp3
                ElseIf intTemp1 = 1 Then
                    If strGroupBox(intTemp2) = "" Then
                        trvRss.Nodes.Add(strTitleBox(intTemp2))
                    End If
                End If
            Next intTemp2
        Next intTemp1
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:SetListView 
    '　機能        　:リストビューのセット
    '　内容        　:読み込んだＲｓｓのタイトル名を元にリストビュー生成
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/03/20
    '-------------------------------------------------------
    Private Sub SetListView()
        ' The two-element array is refilled for each row, holding the sort number and then the
        ' title.
        Dim strtItemList(1) As String
        lsvRss.Items.Clear()

        For intTemp As Int16 = 0 To strTitleBox.Length - 1
            ' This row text is what lsvRss_SelectedIndexChanged and trvRss_AfterSelect later match
            ' against strSortBox and strTitleBox to recover the index.
            strtItemList(0) = strSortBox(intTemp)
            strtItemList(1) = strTitleBox(intTemp)
            lsvRss.Items.Add(New ListViewItem(strtItemList))
        Next intTemp
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:trvRss_AfterSelect 
    '　機能        　:選択されているツリービューのノードが変わった時
    '　内容        　:変わった時の処理
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/02
    '-------------------------------------------------------
    Private Sub trvRss_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvRss.AfterSelect
        'ノードとインデックスが選択されていたら入力チェック
        If NodeSelect IsNot Nothing And intSelectIndex <> -1 Then
            ' True means a required box is blank and a message has already been shown. The tree's
            ' own selection has already moved, but NodeSelect, the highlight and intSelectIndex
            ' stay on the entry being edited.
            If InputCheck() = True Then
                Exit Sub
            End If
        End If

        'ノード選択時
        If trvRss.SelectedNode.FirstNode Is Nothing Then

            '画面の値をアップデート
            BoxUpdate()
            '選択しているノード、リストビュー行、セット値を更新
            TreeViewNodeUp()
            ' Only nodes without children, meaning feeds rather than filled folders, get this far.
            ' These three calls still act on the old intSelectIndex and NodeSelect, so the
            ' outgoing entry is saved, moved to its new group and retitled before the new index is
            ' looked up below.
            ListViewUpdate()

            '選択されていたノード、リストビュー行があれば色設定を戻す
            If NodeSelect IsNot Nothing Then
                ' The previous node and row lose their highlight here even when TreeViewNodeUp did
                ' not move them.
                NodeSelect.BackColor = Color.White
                NodeSelect.ForeColor = Color.Black
            End If
            If lsvSelect IsNot Nothing Then
                lsvSelect.BackColor = Color.White
                lsvSelect.ForeColor = Color.Black
            End If

            '選択ノードがなかったら終了
            If trvRss.SelectedNode Is Nothing Then
                ' Without a selected node there is nothing to look up, and the old index stays as
                ' it was.
                Exit Sub
            End If

            '変数設定
            Dim strGroup As String
            Dim strTitle As String
            strTitle = trvRss.SelectedNode.Text
            ' A root-level node has no group, matching the "" that SetTreeView uses for ungrouped
            ' entries.
            If trvRss.SelectedNode.Parent Is Nothing Then
                strGroup = ""
            Else
                strGroup = trvRss.SelectedNode.Parent.Text
            End If

            'インデックスがわかったらループ脱出
            For intTemp As Int16 = 0 To strGroupBox.Length - 1
                ' The entry is found by group and title together, and the first match wins. Every
                ' miss resets the index to -1, so it ends at -1 when nothing matches, for example
                ' on a new entry that has not yet been saved.
                If strGroup = strGroupBox(intTemp) And strTitle = strTitleBox(intTemp) Then
                    intSelectIndex = intTemp
                    Exit For
                Else
                    intSelectIndex = -1
                End If
            Next intTemp
            ' NodeSelect is taken even when no entry matched, so typing in the title box
            ' afterwards still renames this node through txtTitle_TextChanged.
            NodeSelect = trvRss.SelectedNode

            If intSelectIndex <> -1 Then
                'リストビューの行を検索し選択中の場所
                For intTemp As Int16 = 0 To lsvRss.Items.Count - 1
                    ' Rows are matched by sort number and title. The loop does not stop, so the
                    ' last matching row is the one kept.
                    If lsvRss.Items(intTemp).SubItems(0).Text = strSortBox(intSelectIndex) And lsvRss.Items(intTemp).SubItems(1).Text = strTitleBox(intSelectIndex) Then
                        lsvSelect = lsvRss.Items(intTemp)
                    End If
                Next intTemp

                If intSelectIndex <> -1 Then
                    NodeSelect.BackColor = Color.Blue
                    NodeSelect.ForeColor = Color.White
                    lsvSelect.BackColor = Color.Blue
                    lsvSelect.ForeColor = Color.White
                End If

                'URL入力可に選択データの表示
                txtUrl.Enabled = True
                ' SetValueControl refills every box; its assignment to txtTitle fires TextChanged,
                ' which writes the same title back into the node and row.
                SetValueControl(intSelectIndex)
            End If

        End If
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:lsvRss_SelectedIndexChanged 
    '　機能        　:選択されているリストビューの行が変わった時
    '　内容        　:変わった時の処理
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/02
    '-------------------------------------------------------
    Private Sub lsvRss_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvRss.SelectedIndexChanged

        ' This event also fires when the selection is cleared, leaving no selected item to read.
        If lsvRss.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        'リストビューのクリックイベントが判定される前に判定されてNodeSelectに何も入っていないことが多い
        'その場合searchNode関数からNothingが返ってくる

        'ノードとインデックスが選択されていたら入力チェック
        If lsvSelect IsNot Nothing And intSelectIndex <> -1 Then
            ' The same validation as in the tree handler, keyed on lsvSelect because this path
            ' starts from the list.
            If InputCheck() = True Then
                Exit Sub
            End If
        End If

        'イベント判定時の処理

        '画面の値をアップデート
        BoxUpdate()
        '選択しているノード、リストビュー行、セット値を更新
        TreeViewNodeUp()
        ' As in the tree handler, the outgoing entry is saved and synced while intSelectIndex
        ' still points at it.
        ListViewUpdate()

        '選択されていたノード、リストビュー行があれば色設定を戻す
        If NodeSelect IsNot Nothing Then
            NodeSelect.BackColor = Color.White
            NodeSelect.ForeColor = Color.Black
        End If
        If lsvSelect IsNot Nothing Then
            lsvSelect.BackColor = Color.White
            lsvSelect.ForeColor = Color.Black
        End If

        If lsvRss.SelectedItems.Count <= 0 Then
            Exit Sub
        End If

        '選択されている値のインデックスを検索する
        For intIndex As Int16 = 0 To strSortBox.Length - 1
            ' The index is recovered from the row's sort number and title. If nothing matches,
            ' intSelectIndex keeps its previous value.
            If strSortBox(intIndex) = lsvRss.SelectedItems(0).SubItems(0).Text And strTitleBox(intIndex) = lsvRss.SelectedItems(0).SubItems(1).Text Then
                intSelectIndex = intIndex
                lsvSelect = lsvRss.SelectedItems(0)
                Exit For
            End If
        Next intIndex

        '選択さＲｓｓのノードを検索する
        For Each tvnNode As TreeNode In trvRss.Nodes
            ' The loop exits after the first root node, but GetSearchNode walks that node's
            ' siblings and all their children, so the whole tree is searched. The search is by
            ' title only, so with duplicate titles the first one in that walk is taken.
            NodeSelect = GetSearchNode(tvnNode, strTitleBox(intSelectIndex))
            Exit For
        Next tvnNode

        If intSelectIndex <> -1 Then
            ' The new node and row are painted as the current entry, mirroring the tree handler.
            NodeSelect.BackColor = Color.Blue
            NodeSelect.ForeColor = Color.White
            lsvSelect.BackColor = Color.Blue
            lsvSelect.ForeColor = Color.White
        End If

        'URL入力可に選択データの表示
        txtUrl.Enabled = True
        SetValueControl(intSelectIndex)

    End Sub

    '-------------------------------------------------------
    '　プロシージャー:txtTitle_TextChanged 
    '　機能        　:タイトル表示ボックス変化時
    '　内容        　:追加、アップデート時に表示用ツリー及びリストアイテムの内容をアップデートする
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/02
    '-------------------------------------------------------
    Private Sub txtTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTitle.TextChanged
        If NodeSelect IsNot Nothing Then
            ' This runs for assignments from code as well as typing, so SetValueControl,
            ' ClearValueControl and cmdParse_Click all rename the current node and row. It assumes
            ' lsvSelect is set whenever NodeSelect is.
            NodeSelect.Text = txtTitle.Text
            lsvSelect.SubItems(1).Text = txtTitle.Text
        End If
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:BoxUpdate 
    '　機能        　:Xmlのデータ登録処理
    '　内容        　:登録処理
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/30
    '-------------------------------------------------------
    Private Sub BoxUpdate()
        '画面上取得できない部分に空欄があった場合、指定インデックスがなかった場合
        If txtUrl.Text = "" Or txtTitle.Text = "" Or intSelectIndex = -1 Then
            ' With a blank URL or title nothing is written at all, so a new entry keeps Nothing in
            ' its slots until both are filled; callers that must block instead run InputCheck
            ' first.
            Exit Sub
        End If

        'グローバル変数に値の代入
        strUrlBox(intSelectIndex) = txtUrl.Text
        strTitleBox(intSelectIndex) = txtTitle.Text
        ' The group is taken from the combo's Text rather than SelectedItem, and TreeViewNodeUp
        ' later moves the node to match it.
        strGroupBox(intSelectIndex) = cmbGroup.Text

        ' The label shown in the combo is mapped to the element name stored in the array: "タイトル"
        ' becomes "title" and anything else, including a blank selection, becomes "description".
        ' SetValueControl applies the reverse mapping.
        If CStr(cmbGetInfo.SelectedItem) = "タイトル" Then
            strGetInfoNodeBox(intSelectIndex) = "title"
        Else
            strGetInfoNodeBox(intSelectIndex) = "description"
        End If

        ' The category value comes from the combo, and the element name is whichever one
        ' cmdParse_Click wrote into lblCatName.
        strGetCatBox(intSelectIndex) = cmbCategory.SelectedItem
        strCatNodeBox(intSelectIndex) = lblCatName.Text

        If chkSet.Checked Then
            ' The checkbox is stored as "1" or "0", which SetValueControl reads back by comparing
            ' with "1".
            strSetBox(intSelectIndex) = "1"
        Else
            strSetBox(intSelectIndex) = "0"
        End If
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:InputCheck 
    '　機能        　:画面表示の内容に空欄があればフォーカスをセット
    '　内容        　:空欄チェック
    '　引数        　:なし
    '　返り値      　:真偽値
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/24
    '-------------------------------------------------------
    Private Function InputCheck() As Boolean
        '選択インデックスがなかったら以降の処理を中止
        If intSelectIndex = -1 Then
            ' With no entry selected there is nothing to validate, and False lets the caller
            ' continue.
            Return False
        End If

        ' The title is checked before the URL, so at most one message appears per call, and True
        ' tells every caller to abort its action.
        If txtTitle.Text = "" Then
            MsgBox("タイトルは必須です", MsgBoxStyle.Exclamation, "入力エラー")
            txtTitle.Focus()
            Return True
        ElseIf txtUrl.Text = "" Then
            MsgBox("URLは必須です", MsgBoxStyle.Exclamation, "入力エラー")
            txtUrl.Focus()
            Return True
        End If
        Return False
    End Function

    '-------------------------------------------------------
    '　プロシージャー:TreeViewNodeUp 
    '　機能        　:選択しているノードの更新処理
    '　内容        　:表内容や選択データを基にノードを更新
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/06
    '-------------------------------------------------------
    Private Sub TreeViewNodeUp()
        ' Both a node and an index are needed to sync anything.
        If NodeSelect Is Nothing Or intSelectIndex = -1 Then
            Exit Sub
        End If

        'タイトル名が違っていたら
        If NodeSelect.Text <> strTitleBox(intSelectIndex) Then
            ' The node takes the saved title so the tree reflects what BoxUpdate just stored.
            NodeSelect.Text = strTitleBox(intSelectIndex)
        End If

        Dim strGroup As String
        ' A node with no parent sits at the root, which stands for the empty group.
        If NodeSelect.Parent Is Nothing Then
            strGroup = ""
        Else
            strGroup = NodeSelect.Parent.Text
        End If

        'グループ名が違っていたら
        If strGroupBox(intSelectIndex) <> strGroup Then

            Dim tvnGarbage As TreeNode
            ' The old parent is kept so it can be deleted below if this move leaves it empty.
            tvnGarbage = NodeSelect.Parent

            'グループ名がなければ
            If strGroupBox(intSelectIndex) = "" Then

                'ノードをツリーの直下に移動

                NodeSelect.Remove()
                ' Removing and re-adding puts the node at the end of the root level.
                trvRss.Nodes.Add(NodeSelect)
            Else
                Dim blnCheck As Boolean = False
                'グループがあるか

                For Each tvnGroup As TreeNode In trvRss.Nodes
                    ' A root node counts as the folder only if its text matches and it already has
                    ' children, so a root-level feed whose title equals the group name is not
                    ' taken for a folder. The node is appended at the end of that folder.
                    If tvnGroup.Text = strGroupBox(intSelectIndex) And tvnGroup.FirstNode IsNot Nothing Then
                        '移動
                        NodeSelect.Remove()
                        tvnGroup.Nodes.Add(NodeSelect)
                        blnCheck = True
                    End If
                Next tvnGroup
                'なければ作ってその中に移動
                If blnCheck = False Then
                    ' When no folder exists, a new one is created with the folder image and added
                    ' at the end of the root.
                    Dim tvnNewGroup As New TreeNode(strGroupBox(intSelectIndex), 1, 1)
                    NodeSelect.Remove()
                    tvnNewGroup.Nodes.Add(NodeSelect)
                    trvRss.Nodes.Add(tvnNewGroup)
                End If
            End If
            If tvnGarbage IsNot Nothing Then
                ' A folder emptied by this move is deleted. For example, moving the only feed out
                ' of "News" removes the "News" folder.
                If tvnGarbage.FirstNode Is Nothing Then
                    trvRss.Nodes.Remove(tvnGarbage)
                End If
            End If
        End If
        ' The moved node's colours are reset here; the selection handlers repaint whichever entry
        ' becomes current.
        NodeSelect.BackColor = Color.White
        NodeSelect.ForeColor = Color.Black
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:ListViewUpdate 
    '　機能        　:選択しているリストビューの更新
    '　内容        　:選択データを基にリストビューのタイトル名を更新
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/06
    '-------------------------------------------------------
    Private Sub ListViewUpdate()
        ' Both a row and an index are needed to sync anything.
        If lsvSelect Is Nothing Or intSelectIndex = -1 Then
            Exit Sub
        End If

        'タイトル名が違っていたら
        If lsvSelect.SubItems(1).Text <> strTitleBox(intSelectIndex) Then
            ' Only the title column is synced. The sort column changes only in cmdUpperUnder_Click
            ' and SetListView, which set it themselves.
            lsvSelect.SubItems(1).Text = strTitleBox(intSelectIndex)
        End If
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:GetSearchNode 
    '　機能        　:ツリービューのノード検索
    '　内容        　:サブノードまで検索しその検索文字が含まれるノードを返す
    '　引数        　:ツリービューノード、検索文字
    '　返り値      　:ノード
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/24
    '-------------------------------------------------------
    Private Function GetSearchNode(ByVal Node As TreeNode, ByVal strNodeName As String) As TreeNode
        '再帰で自分自身をコール
        Dim blnCheck As Boolean = False

        '隣のノードがあり結果がない限り回す
        Dim tvnMove As TreeNode = Node
        ' The loop walks Node and its following siblings. For each one, the children are searched
        ' recursively before the node's own text, with an exact equality test. When nothing
        ' matches, the function returns its default Nothing. For example, searching "A" from
        ' folder "News" whose child is "A" recurses into "A" and returns it.
        While (tvnMove IsNot Nothing And blnCheck = False)
            '指定値のノードが見つかった場合の処理
            If tvnMove.FirstNode IsNot Nothing Then
                'ノードの子供がいた場合＋サブノードに条件ノードがあった場合
                Dim tvn As TreeNode
                tvn = GetSearchNode(tvnMove.FirstNode, strNodeName)
                If tvn IsNot Nothing Then
                    blnCheck = True
                    GetSearchNode = tvn
                    Exit While
                End If
            End If
            If tvnMove.Text = strNodeName Then
                blnCheck = True
                GetSearchNode = tvnMove
                Exit While
            End If
            tvnMove = tvnMove.NextNode
        End While
    End Function

    '-------------------------------------------------------
    '　プロシージャー:SetValueControl 
    '　機能        　:セットアップ
    '　内容        　:配列に設定されている内容を元に入力データ項目に値をセットする
    '　引数        　:Int16
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/02
    '-------------------------------------------------------
    Private Sub SetValueControl(ByVal intIndex As Int16)
        ' The guard tests intSelectIndex rather than intIndex; both callers pass intSelectIndex,
        ' so the two agree.
        If intSelectIndex <> -1 Then
            '選択されている項目表示ラベル
            lblEditing.Text = strGroupBox(intIndex) & " / " & strTitleBox(intIndex) & "を編集中"

            'URL
            txtUrl.Text = strUrlBox(intIndex)

            'タイトルボックス
            txtTitle.Text = strTitleBox(intIndex)

            '所属グループ
            '※コンボボックスにグループ情報設定（重複なし）
            cmbGroup.Items.Clear()
            Dim blnCheck As Boolean
            ' The group combo is refilled with each distinct group in order of first appearance,
            ' including "" when any entry is ungrouped. For example, {"News","","News"} gives News
            ' and "".
            For intTemp1 As Int16 = 0 To strGroupBox.Length - 1
                blnCheck = True
                For intTemp2 As Int16 = 0 To cmbGroup.Items.Count - 1
                    If strGroupBox(intTemp1) = cmbGroup.Items(intTemp2) Then
                        blnCheck = False
                    End If
                Next intTemp2
                If blnCheck = True Then
                    cmbGroup.Items.Add(strGroupBox(intTemp1))
                End If
            Next intTemp1
            '値が見つかればそれを選択状態にする
            cmbGroup.SelectedItem = strGroupBox(intIndex)

            '出力設定
            If strSetBox(intIndex) = "1" Then
                ' This is the reverse of BoxUpdate's "1"/"0" encoding.
                chkSet.Checked = True
            Else
                chkSet.Checked = False
            End If

            '取得する情報
            Dim strGetInfo As String
            ' Any value other than "title" is shown as "本文", matching BoxUpdate's mapping in the
            ' other direction.
            If strGetInfoNodeBox(intIndex) = "title" Then
                strGetInfo = "タイトル"
            Else
                strGetInfo = "本文"
            End If
            ' Only the stored choice is offered; the other option appears only after
            ' cmdParse_Click refills the combo from the feed.
            cmbGetInfo.Items.Clear()
            cmbGetInfo.Items.Add(strGetInfo)
            cmbGetInfo.SelectedItem = strGetInfo

            '取得するカテゴリ
            cmbCategory.Items.Clear()
            ' The category combo likewise holds just the stored value until cmdParse_Click
            ' repopulates it.
            cmbCategory.Items.Add(strGetCatBox(intIndex))
            cmbCategory.SelectedItem = strGetCatBox(intIndex)

            'ノード名
            lblCatName.Text = strCatNodeBox(intIndex)

            '最終の状態の表示
            If strStatusBox(intIndex) = "0" Then
                ' Status "0" reads as normal, "1" as error, and anything else is left blank. This
                ' form never writes these codes; it only shifts, swaps and writes them back.
                lblStatus.Text = "最終の状態：正常"
            ElseIf strStatusBox(intIndex) = "1" Then
                lblStatus.Text = "最終の状態：エラー"
            Else
                lblStatus.Text = "最終の状態："
            End If
        End If
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:rdbGroupMode_CheckedChanged 
    '　機能        　:ラジオボタン切り替え
    '　内容        　:表示の切り替えを行う
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/02
    '-------------------------------------------------------
    Private Sub rdbGroupMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbGroupMode.CheckedChanged, rdbSortMode.CheckedChanged
        '値の読み込み
        BoxUpdate()
        'ビューの切り替え
        DispRss()
    End Sub


    '-------------------------------------------------------
    '　プロシージャー:cmdDelete_Click 
    '　機能        　:選択中データの削除
    '　内容        　:選択されている値の内容をグローバル配列から削除
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/24
    '-------------------------------------------------------
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        '選択されているインデックスが有効でない場合、リストビューアイテムがない場合中止
        If NodeSelect Is Nothing Or intSelectIndex = -1 Or lsvSelect Is Nothing Then
            ' Deletion needs the node, the row and the index all set, since each is removed or
            ' rebuilt below.
            Exit Sub
        End If


        '選択中データを削除する前処理
        '選択中の値の部分をその下の部分と入れ替えを繰り返す
        '削除したい場所を一番下まで押しやるために行う
        For intTemp As Int16 = intSelectIndex To strGroupBox.Length - 2
            ' Each later entry shifts up one place over the deleted one. For example, deleting
            ' index 1 of four entries copies 2 to 1 and 3 to 2, leaving the last slot duplicated.
            strGroupBox(intTemp) = strGroupBox(intTemp + 1)
            strTitleBox(intTemp) = strTitleBox(intTemp + 1)
            strUrlBox(intTemp) = strUrlBox(intTemp + 1)
            strGetInfoNodeBox(intTemp) = strGetInfoNodeBox(intTemp + 1)
            strGetCatBox(intTemp) = strGetCatBox(intTemp + 1)
            strCatNodeBox(intTemp) = strCatNodeBox(intTemp + 1)
            strSortBox(intTemp) = strSortBox(intTemp + 1)
            strSetBox(intTemp) = strSetBox(intTemp + 1)
            strStatusBox(intTemp) = strStatusBox(intTemp + 1)
        Next

        'ひとつした要素数更新
        ReDim Preserve strGroupBox(strGroupBox.Length - 2)
        ' Each ReDim Preserve to upper bound Length - 2 drops that duplicated last slot, so four
        ' entries become three; with a single entry the upper bound becomes -1, an empty array.
        ReDim Preserve strTitleBox(strTitleBox.Length - 2)
        ReDim Preserve strUrlBox(strUrlBox.Length - 2)
        ReDim Preserve strGetInfoNodeBox(strGetInfoNodeBox.Length - 2)
        ReDim Preserve strGetCatBox(strGetCatBox.Length - 2)
        ReDim Preserve strCatNodeBox(strCatNodeBox.Length - 2)
        ReDim Preserve strSortBox(strSortBox.Length - 2)
        ReDim Preserve strSetBox(strSetBox.Length - 2)
        ReDim Preserve strStatusBox(strStatusBox.Length - 2)

        '選択されていた場所を空に
        intSelectIndex = -1

        '項目全クリア
        ClearValueControl()

        '一応番号に抜け番がないかチェック
        SeaqNumber()

        '選択中のノードをツリービューから除く（空になったフォルダも除く）
        Dim tvnGarbage As TreeNode = NodeSelect.Parent
        ' The node is detached from the tree, and its folder goes too if this was its last child.
        NodeSelect.Remove()
        ' SetListView then rebuilds every row from the renumbered arrays, replacing the old rows
        ' and numbers.
        If tvnGarbage IsNot Nothing AndAlso tvnGarbage.FirstNode Is Nothing Then tvnGarbage.Remove()

        '選択中の値を除きリストビュー更新
        SetListView()
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:cmdUpperUnder_Click 
    '　機能        　:上げ、下げボタンのクリックイベント
    '　内容        　:リストビュー、ツリービューの上下とその時のセット情報を交換
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/02
    '-------------------------------------------------------
    Private Sub cmdUpperUnder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpper.Click, cmdUnder.Click

        ' Moving needs a current entry.
        If intSelectIndex = -1 Then
            Exit Sub
        End If

        'ノードとインデックスが選択されていたら入力チェック
        If lsvSelect IsNot Nothing And intSelectIndex <> -1 Then
            ' The current entry is validated and saved at its present index before it changes
            ' position.
            If InputCheck() = True Then
                Exit Sub
            End If
        End If

        '選択しているデータの値を更新
        BoxUpdate()

        ' intBaceIndex is the entry's position before the move and intMoveIndex the position it
        ' moves to.
        Dim intBaceIndex As Int16 = intSelectIndex
        Dim intMoveIndex As Int16
        Dim strSwap As String

        ' Both buttons share this handler, and the direction is picked from the clicked button's
        ' Name. The top row cannot move up and the bottom row cannot move down.
        Select Case CType(sender, Button).Name
            Case "cmdUpper"

                If intSelectIndex = 0 Then
                    Exit Sub
                End If
                intMoveIndex = intBaceIndex - 1
            Case "cmdUnder"

                If intSelectIndex = strTitleBox.Length - 1 Then
                    Exit Sub
                End If
                intMoveIndex = intBaceIndex + 1
            Case Else
                MsgBox("ボタン判定エラー", MsgBoxStyle.Exclamation, "エラー")
        End Select

        ' Every array except strSortBox is swapped, so the sort numbers stay tied to positions
        ' while the entries trade places.
        strSwap = strGroupBox(intBaceIndex)
        strGroupBox(intBaceIndex) = strGroupBox(intMoveIndex)
        strGroupBox(intMoveIndex) = strSwap

        strSwap = strTitleBox(intBaceIndex)
        strTitleBox(intBaceIndex) = strTitleBox(intMoveIndex)
        strTitleBox(intMoveIndex) = strSwap

        strSwap = strUrlBox(intBaceIndex)
        strUrlBox(intBaceIndex) = strUrlBox(intMoveIndex)
        strUrlBox(intMoveIndex) = strSwap

        strSwap = strGetInfoNodeBox(intBaceIndex)
        strGetInfoNodeBox(intBaceIndex) = strGetInfoNodeBox(intMoveIndex)
        strGetInfoNodeBox(intMoveIndex) = strSwap

        strSwap = strGetCatBox(intBaceIndex)
        strGetCatBox(intBaceIndex) = strGetCatBox(intMoveIndex)
        strGetCatBox(intMoveIndex) = strSwap

        strSwap = strCatNodeBox(intBaceIndex)
        strCatNodeBox(intBaceIndex) = strCatNodeBox(intMoveIndex)
        strCatNodeBox(intMoveIndex) = strSwap

        strSwap = strSetBox(intBaceIndex)
        strSetBox(intBaceIndex) = strSetBox(intMoveIndex)
        strSetBox(intMoveIndex) = strSwap

        strSwap = strStatusBox(intBaceIndex)
        strStatusBox(intBaceIndex) = strStatusBox(intMoveIndex)
        strStatusBox(intMoveIndex) = strSwap

        'リストビュー、ツリービュー更新
        ' The index moves first: inserting the selected row raises SelectedIndexChanged, whose
        ' BoxUpdate writes the boxes to intSelectIndex.
        intSelectIndex = intMoveIndex
        lsvRss.Items.Remove(lsvSelect)
        lsvRss.Items.Insert(intMoveIndex, lsvSelect)
        ' After moving up from index 2 to 1, the row now at index 2 is renumbered "3" and the
        ' moved row "2", matching strSortBox.
        lsvRss.Items(intBaceIndex).SubItems(0).Text = intBaceIndex + 1
        lsvSelect.SubItems(0).Text = intMoveIndex + 1
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:cmdParse_Click 
    '　機能        　:解析ボタンクリック
    '　内容        　:入力されているURLをパースし取得できる可能性のある値
    '　　　　　　　　:を表示する
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/06
    '-------------------------------------------------------
    Private Sub cmdParse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdParse.Click
        Dim strReturn() As String

        '選択されているURLを解析
        Dim objXmlTemp As New clsXml(txtUrl.Text)

        ' blnParsed reports whether clsXml could load the URL; on failure the boxes are left
        ' untouched.
        If objXmlTemp.blnParsed = False Then
            MsgBox("解析に失敗しました", MsgBoxStyle.Exclamation, "解析エラー")
            Exit Sub
        End If

        Dim objEtcTemp As New clsEtc

        'パースした値を画面に表示
        strReturn = objXmlTemp.SelectNodes("channel", "title")
        ' The first channel title fills the title box, which through TextChanged also renames the
        ' current node and row.
        If strReturn IsNot Nothing Then
            txtTitle.Text = strReturn(0)
        End If

        '表示するかもしれないものツールチップで表示するかもしれないもの表示
        cmbGetInfo.Items.Clear()

        ' Each option is offered only when the feed actually contains that element.
        strReturn = objXmlTemp.GetNodeValueArray("", "title", "")
        If objEtcTemp.ArrayEmpty(strReturn) = False Then
            '表示するかもしれないもの
            cmbGetInfo.Items.Add("タイトル")
        End If
        strReturn = objXmlTemp.GetNodeValueArray("", "description", "")
        If objEtcTemp.ArrayEmpty(strReturn) = False Then
            'ツールチップで表示するかもしれないもの
            cmbGetInfo.Items.Add("本文")
        End If
        ' "タイトル" is the default choice.
        cmbGetInfo.SelectedItem = "タイトル"


        cmbCategory.Items.Clear()
        ' The blank first item stands for no category filter.
        cmbCategory.Items.Add("")
        cmbCategory.SelectedItem = ""

        ' dc:subject is tried first and category second, and lblCatName records which element
        ' supplied the values; when neither is present, lblCatName keeps its earlier text.
        strReturn = objXmlTemp.GetNodeValueArray("", "dc:subject", "")
        If objEtcTemp.ArrayEmpty(strReturn) Then
            strReturn = Nothing
        Else
            lblCatName.Text = "dc:subject"
        End If
        If strReturn Is Nothing Then
            strReturn = objXmlTemp.GetNodeValueArray("", "category", "")
            If objEtcTemp.ArrayEmpty(strReturn) Then
                strReturn = Nothing
            Else
                lblCatName.Text = "category"
            End If
        End If

        'あればコンボボックスに追加
        If strReturn IsNot Nothing Then
            ' After sorting, equal values sit next to each other, so comparing each value with the
            ' previous one removes duplicates. strComparison starts as "", which also skips empty
            ' values because a blank item is already present. For example, {"b","a","b"} adds "a"
            ' and then "b".
            Array.Sort(strReturn)
            Dim strComparison As String
            strComparison = ""
            For intTemp As Int16 = 0 To strReturn.Length - 1
                If strReturn(intTemp) <> strComparison Then
                    strComparison = strReturn(intTemp)
                    cmbCategory.Items.Add(strComparison)
                End If
            Next intTemp

        End If
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:cmdAdd_Click 
    '　機能        　:追加ボタンクリック時
    '　内容        　:入力されている内容の更新を行い新規項目を生成
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/06
    '-------------------------------------------------------
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        'ノードとインデックスが選択されていたら入力チェック
        If NodeSelect IsNot Nothing And intSelectIndex <> -1 Then
            ' A blank title or URL on the current entry blocks adding a new one.
            If InputCheck() = True Then
                Exit Sub
            End If
        End If

        If NodeSelect IsNot Nothing Then
            '選択を解除する
            NodeSelect.BackColor = Color.White
            NodeSelect.ForeColor = Color.Black
        End If
        If lsvSelect IsNot Nothing Then
            lsvSelect.BackColor = Color.White
            lsvSelect.ForeColor = Color.Black
        End If

        '新規項目生成
        Dim tvnNewItem As New TreeNode("新規項目")

        ' Assigning SelectedNode raises AfterSelect, whose BoxUpdate saves the previous entry's
        ' boxes at its old index before the arrays grow below.
        trvRss.Nodes.Add(tvnNewItem)
        trvRss.SelectedNode = tvnNewItem
        NodeSelect = tvnNewItem
        NodeSelect.BackColor = Color.Blue
        NodeSelect.ForeColor = Color.White

        Dim strtItemList(1) As String
        ' The new row's number is one past the current count and is taken before the arrays grow;
        ' with three entries it is 4.
        strtItemList(0) = strGroupBox.Length + 1
        strtItemList(1) = "新規項目"
        Dim lsvItem As New ListViewItem(strtItemList)
        lsvRss.Items.Add(lsvItem)
        lsvSelect = lsvItem
        lsvSelect.BackColor = Color.Blue
        lsvSelect.ForeColor = Color.White

        ' Each ReDim Preserve to upper bound Length adds one element, left as Nothing, so three
        ' entries become four with the new one at index 3.
        ReDim Preserve strGroupBox(strGroupBox.Length)
        ReDim Preserve strTitleBox(strTitleBox.Length)
        ReDim Preserve strUrlBox(strUrlBox.Length)
        ReDim Preserve strGetInfoNodeBox(strGetInfoNodeBox.Length)
        ReDim Preserve strGetCatBox(strGetCatBox.Length)
        ReDim Preserve strCatNodeBox(strCatNodeBox.Length)
        ReDim Preserve strSortBox(strSortBox.Length)
        ReDim Preserve strSetBox(strSetBox.Length)
        ReDim Preserve strStatusBox(strStatusBox.Length)

        ' The new entry becomes current, so BoxUpdate saves into it once both the URL and the
        ' title are filled in.
        intSelectIndex = strGroupBox.Length - 1

        '項目全クリア
        ClearValueControl()
        ' Clearing the title box blanks the new node and row through TextChanged, so their label
        ' is set again.
        NodeSelect.Text = strtItemList(1)
        lsvSelect.SubItems(1).Text = strtItemList(1)

        'URL入力可に選択データの表示
        txtUrl.Enabled = True

        'デフォルト値の設定
        cmbGetInfo.Items.Add("タイトル")
        ' The new entry defaults to reading titles, and its sort number is set to the new array
        ' length, which equals its position plus one.
        cmbGetInfo.SelectedItem = "タイトル"

        '登録する順番を入力
        strSortBox(strSortBox.Length - 1) = strSortBox.Length
    End Sub


    '-------------------------------------------------------
    '　プロシージャー:ClearValueControl 
    '　機能        　:入力データ表示項目を空にする
    '　内容        　:コントロールをクリア
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/06
    '-------------------------------------------------------
    Private Sub ClearValueControl()

        '選択されている項目表示ラベル
        lblEditing.Text = " を編集中"

        'URL
        txtUrl.Text = ""

        'タイトルボックス
        txtTitle.Text = ""

        '所属グループ
        cmbGroup.Items.Clear()
        ' Each combo gets a single blank item so that selecting "" works. lblCatName and lblStatus
        ' are left as they were, and blanking txtTitle renames the current node and row through
        ' TextChanged.
        cmbGroup.Items.Add("")
        cmbGroup.SelectedItem = ""

        '取得する情報
        cmbGetInfo.Items.Clear()
        cmbGetInfo.Items.Add("")
        cmbGetInfo.SelectedItem = ""

        '取得するカテゴリ
        cmbCategory.Items.Clear()
        cmbCategory.Items.Add("")
        cmbCategory.SelectedItem = ""

        '出力設定
        chkSet.Checked = True
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:DispRss 
    '　機能        　:表示データの切り替え
    '　内容        　:モードに沿ったデータを表示する
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/02
    '-------------------------------------------------------
    Private Sub DispRss()
        ' The up and down buttons work only in list mode because they reorder by list position.
        ' This is called from the shared radio-button handler after BoxUpdate, whenever either
        ' button's checked state changes, including when Load checks the group button.
        If rdbGroupMode.Checked Then
            'グループ別表示
            trvRss.Show()
            lsvRss.Hide()
            cmdUpper.Enabled = False
            cmdUnder.Enabled = False
        Else
            'リスト表示
            trvRss.Hide()
            lsvRss.Show()
            cmdUpper.Enabled = True
            cmdUnder.Enabled = True
        End If
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:cmdReg_Click 
    '　機能        　:レジストリへの登録
    '　内容        　:レジストリへの登録処理を行う
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/02
    '-------------------------------------------------------
    Private Sub cmdReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReg.Click

        '項目が選択されている時変更内容はないかチェック
        If intSelectIndex <> -1 Then
            ' A blank title or URL on the current entry stops registration before anything is
            ' cleared.
            If InputCheck() = True Then
                Exit Sub
            End If
        End If

        '画面上の項目を更新(値が入っていればの話)
        BoxUpdate()

        '一旦Xmlのデータをすべて開放
        objXml.RemoveAllItem("rss")

        '現行のデータをすべて書き込む
        For intRegIndex As Int16 = 0 To strTitleBox.Length - 1
            ' Every existing "rss" item has already been removed, so each entry is inserted fresh
            ' in array order, which is also the list order.
            objXml.InsUpRssItem(strUrlBox(intRegIndex), _
                              strGetInfoNodeBox(intRegIndex), _
                              strGetCatBox(intRegIndex), _
                              strCatNodeBox(intRegIndex), _
                              strTitleBox(intRegIndex), _
                              strGroupBox(intRegIndex), _
                              strSortBox(intRegIndex), _
                              strSetBox(intRegIndex), _
                              strStatusBox(intRegIndex))
        Next intRegIndex
    End Sub

    '-------------------------------------------------------
    '　プロシージャー:cmdClose_Click 
    '　機能        　:閉じる
    '　内容        　:フォームを閉じる
    '　引数        　:なし
    '　返り値      　:なし
    '　備考        　:
    '　エラー        :なし
    '　作成日      　:11/04/02
    '-------------------------------------------------------
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        'キーボードのショートカットの検証を行うフラグを落とす
        objRss.blnRssProcessing = False
        ' The flag set in frmRss_Load is cleared before the form closes.
        Me.Close()
    End Sub
End Class
