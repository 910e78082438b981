' Reads and writes an XML file whose root holds four category elements: shortcuts, settings,
' schedule and rss. Each category holds item elements identified by a key attribute. Only the file
' path is kept between calls. Every method reopens the file, and each writer saves it before
' returning, so one call's changes are visible to the next. Construct with a path, which is kept
' only if it loads, and call CreateXml to make an empty skeleton if needed. The four InsUp methods
' then replace or add items by key, and the Get methods read them back as single values, key lists
' or value arrays ordered through Sort.
Imports System.IO
Imports System.Xml

Public Class clsXml
    ''' <summary>
    ''' The only state shared by all methods; no document stays in memory between calls.
    ''' </summary>
    Private strXmlFilePath As String

    ''' <summary>
    ''' Loads the file only to check that it parses. On failure the Sub exits before the path is
    ''' stored, so strXmlFilePath stays Nothing and blnParsed reports False until strXmlPath is
    ''' assigned.
    ''' </summary>
    Public Sub New(ByVal p_strXmlPath As String)
        Dim xmlDoc As New XmlDocument
        ' Setting the resolver to Nothing stops the load from fetching external DTDs or entities.
        xmlDoc.XmlResolver = Nothing
        Try
            xmlDoc.Load(p_strXmlPath)
        Catch ex As Exception
            Exit Sub
        End Try

        strXmlFilePath = p_strXmlPath
    End Sub


    '*********************************************************
    '* 関数名：SelectNodes
    '* 処理概要：ＸＭＬファイルから情報を取得する。
    '*********************************************************
    Public Function SelectNodes(ByVal strParent As String, _
                                ByVal strNodeName As String) As String()
        ' Collects the inner text of every element named strNodeName below the first strParent
        ' element, or below the root when strParent is empty, and returns the texts in document
        ' order. A failed load shows the exception and returns Nothing, as does a strParent that
        ' matches no element.
        Dim xmlDoc As New XmlDocument
        xmlDoc.XmlResolver = Nothing
        Try
            xmlDoc.Load(strXmlFilePath)
        Catch ex As Exception
            MsgBox(ex.ToString, vbExclamation, "Error")
            Exit Function
        End Try

        Dim rootNode As XmlElement = xmlDoc.DocumentElement
        Dim strReturn As String = ""

        Dim selecteRoot As XmlElement
        If strParent = "" Then
            selecteRoot = rootNode
        Else
            ' Only the first element with this tag anywhere under the root is searched; later
            ' elements with the same name are ignored.
            selecteRoot = rootNode.GetElementsByTagName(strParent).Item(0)
        End If

        If selecteRoot IsNot Nothing Then
            ' GetElementsByTagName searches all descendants, not just direct children, so nested
            ' elements with the same name are collected too.
            Dim ndList As XmlNodeList = selecteRoot.GetElementsByTagName(strNodeName)

            ' The values are joined with NUL, which XML text cannot hold, so a value with line feeds
            ' stays one entry.
            Dim i As Int16
            For i = 0 To ndList.Count - 1
                If ndList.Item(i).Name = strNodeName Then
                    ' The first match starts the string, so no leading separator is added. For
                    ' example, texts "a" and "b" become "a" NUL "b", which splits back to
                    ' {"a","b"}.
                    If strReturn = "" Then
                        strReturn = ndList.Item(i).InnerText
                    Else
                        strReturn = strReturn & vbNullChar & ndList.Item(i).InnerText
                    End If
                End If
            Next

            ' With no matches strReturn is still empty, and splitting it yields a one-element
            ' array holding an empty string, not an empty array.
            Return strReturn.Split(vbNullChar)
        End If
    End Function

    '*********************************************************
    '* 関数名：CreateXml
    '* 処理概要：新規にファイルを作成する。
    '*********************************************************
    Public Sub CreateXml()
        ' Builds the skeleton only when no file exists at the path, so an existing file is never
        ' overwritten. The four category names are the ones the InsUp methods look up. The path
        ' must be set first, because a failed constructor load leaves it Nothing.
        Dim xmlDoc As New XmlDocument
        ' Save writes the file in the Shift-JIS encoding named by this declaration.
        Dim xmlDecl As XmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "Shift-JIS", Nothing)

        If Not File.Exists(strXmlFilePath) Then

            xmlDoc.AppendChild(xmlDecl)
            Dim rootNode As XmlElement = xmlDoc.CreateElement("root")
            xmlDoc.AppendChild(rootNode)

            Dim shortcutsNode As XmlElement = xmlDoc.CreateElement("shortcuts")
            rootNode.AppendChild(shortcutsNode)
            Dim settingsNode As XmlElement = xmlDoc.CreateElement("settings")
            rootNode.AppendChild(settingsNode)
            Dim scheduleNode As XmlElement = xmlDoc.CreateElement("schedule")
            rootNode.AppendChild(scheduleNode)
            Dim rssNode As XmlElement = xmlDoc.CreateElement("rss")
            rootNode.AppendChild(rssNode)

            xmlDoc.Save(strXmlFilePath)
        End If
    End Sub

    '*********************************************************
    '* 関数名：GetNodeValue
    '* 処理概要：ＸＭＬファイルから情報を取得する。
    '*********************************************************
    Public Function GetNodeValue(ByVal strCat As String, ByVal strKey As String, ByVal strNodeName As String) As String
        ' Walks three levels by exact name: the first root child named strCat, then the first of
        ' its children whose key attribute equals strKey, then that item's first child named
        ' strNodeName, whose inner text is returned. A miss at any level returns an empty string,
        ' so callers cannot tell a missing value from an empty one.
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(strXmlFilePath)
        Dim rootNode As XmlElement = xmlDoc.DocumentElement
        ' ChildNodes covers only direct children of the root, so strCat must name a top-level
        ' category.
        Dim ndList As XmlNodeList = rootNode.ChildNodes
        Dim xmlNode As XmlElement = Nothing
        Dim i As Int16

        'catを探してnodeに代入
        For i = 0 To ndList.Count - 1
            If strCat = ndList.Item(i).Name Then
                xmlNode = ndList.Item(i)
                Exit For
            End If
        Next

        If xmlNode Is Nothing Then
            GetNodeValue = ""
            Exit Function
        End If

        ndList = xmlNode.ChildNodes

        'keyを探してnodeに代入
        For i = 0 To ndList.Count - 1
            xmlNode = ndList.Item(i)
            If strKey = xmlNode.GetAttribute("key") Then
                Exit For
            End If
            ' Clearing the variable at the end of each pass means that if the loop finishes
            ' without Exit For, xmlNode is Nothing and the check below returns an empty string.
            xmlNode = Nothing
        Next

        If xmlNode Is Nothing Then
            GetNodeValue = ""
            Exit Function
        End If

        ndList = xmlNode.ChildNodes

        For i = 0 To ndList.Count - 1
            If strNodeName = ndList.Item(i).Name Then
                GetNodeValue = ndList.Item(i).InnerText
                Exit Function
            End If
        Next

        GetNodeValue = ""

    End Function

    '*********************************************************
    '* 関数名：GetKeyValueArray
    '* 処理概要：ＸＭＬファイルから情報を取得する。
    '*********************************************************
    Public Function GetKeyValueArray(ByVal strCat As String, ByVal strSortNode As String) As String()
        ' Returns the key attributes of every item element under the first root child named
        ' strCat. They are ordered through Sort by the text of each item's strSortNode child, or
        ' by the keys themselves when strSortNode is empty. When no category matches, the function
        ' returns Nothing; with no items it returns a zero-length array.
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(strXmlFilePath)
        Dim rootNode As XmlElement = xmlDoc.DocumentElement
        Dim ndList As XmlNodeList = rootNode.ChildNodes
        Dim xmlNode As XmlElement = Nothing
        Dim i As Int16

        'catを探してnodeに代入
        For i = 0 To ndList.Count - 1
            If strCat = ndList.Item(i).Name Then
                xmlNode = ndList.Item(i)
                Exit For
            End If
        Next

        '並び替えをするノードの格納先
        If xmlNode IsNot Nothing Then

            Dim strReturns() As String
            Dim strSorts() As String
            Dim ndList2 As XmlNodeList = xmlNode.GetElementsByTagName("item")

            ' Sizing both arrays from the same count keeps them parallel. With a count of 0 the
            ' bounds are 0 To -1, which gives an empty array.
            ReDim strReturns(0 To ndList2.Count - 1)
            ReDim strSorts(0 To ndList2.Count - 1)

            '値を格納
            For i = 0 To ndList2.Count - 1
                xmlNode = ndList2.Item(i)
                strReturns(i) = xmlNode.GetAttribute("key")
                If strSortNode <> "" Then
                    ' Every item must contain a strSortNode element. Otherwise Item(0) is Nothing
                    ' and reading InnerText throws.
                    strSorts(i) = xmlNode.GetElementsByTagName(strSortNode).Item(0).InnerText
                Else
                    strSorts(i) = strReturns(i)
                End If
            Next

            '並び替えをする。
            If ndList2.Count <> 0 Then
                ' Sort receives the values together with the parallel sort keys, and its result
                ' replaces strReturns; an empty list skips this step.
                strReturns = Sort(strReturns, strSorts)
            End If

            GetKeyValueArray = strReturns
        End If
    End Function

    '*********************************************************
    '* 関数名：GetNodeValueArrayOld
    '* 処理概要：ＸＭＬファイルから情報を取得する。
    '*********************************************************
    Public Function GetNodeValueArrayOld(ByVal strCat As String, _
                                         ByVal strGetNode As String, _
                                         ByVal strSortNode As String) As String()
        ' Follows the same walk as GetKeyValueArray but returns the text of each item's first
        ' strGetNode element. An empty strCat takes every item under the root, the default sort
        ' key is the key attribute, and an unmatched category returns Nothing.
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(strXmlFilePath)
        Dim rootNode As XmlElement = xmlDoc.DocumentElement
        Dim xmlNode As XmlElement
        Dim i As Int16

        If strCat = "" Then
            xmlNode = rootNode
        Else
            Dim ndList As XmlNodeList = rootNode.ChildNodes
            For i = 0 To ndList.Count - 1
                If strCat = ndList.Item(i).Name Then
                    xmlNode = ndList.Item(i)
                    Exit For
                End If
            Next
        End If

        '並び替えをするノードの格納先
        If xmlNode IsNot Nothing Then

            Dim strReturns() As String
            Dim strSorts() As String
            Dim ndList2 As XmlNodeList = xmlNode.GetElementsByTagName("item")

            ReDim strReturns(0 To ndList2.Count - 1)
            ReDim strSorts(0 To ndList2.Count - 1)

            '値を格納
            For i = 0 To ndList2.Count - 1
                xmlNode = ndList2.Item(i)

                ' An item without strGetNode ends the call at once, so the function returns
                ' Nothing rather than a partly filled array.
                If xmlNode.GetElementsByTagName(strGetNode).Item(0) Is Nothing Then
                    Exit Function
                End If

                strReturns(i) = xmlNode.GetElementsByTagName(strGetNode).Item(0).InnerText
                If strSortNode <> "" Then
                    strSorts(i) = xmlNode.GetElementsByTagName(strSortNode).Item(0).InnerText
                Else
                    strSorts(i) = xmlNode.GetAttribute("key")
                End If
            Next

            '並び替えをする。
            If ndList2.Count <> 0 Then
                strReturns = Sort(strReturns, strSorts)
            End If

            GetNodeValueArrayOld = strReturns
        End If
    End Function

    '*********************************************************
    '* 関数名：GetNodeValueArray
    '* 処理概要：ＸＭＬファイルから情報を取得する。
    '*********************************************************
    Public Function GetNodeValueArray(ByVal strCat As String, _
                                      ByVal strGetNode As String, _
                                      ByVal strSortNode As String) As String()

        ' Streams the file with XmlTextReader instead of loading a DOM, tracking position with
        ' nested loops. The outer loop finds a non-empty strCat element, and the next loop reads
        ' item elements until that category closes. Inside an item, the strGetNode and strSortNode
        ' elements are read up to their end tags. Index i counts items, so both arrays grow
        ' together by one slot per item.
        Dim i As Int16 = 0
        Dim xmlData As New XmlTextReader(strXmlFilePath)
        Dim strNodeValues() As String
        Dim strSortValues() As String

        Do While xmlData.Read
            ' When strCat is empty, the condition holds for any node. The inner loop then waits
            ' for an end tag named "", which XML never has, so it reads to the end of the document
            ' and collects every item. An empty strCat element is skipped because it has no end
            ' tag to stop the loop.
            If (xmlData.NodeType = XmlNodeType.Element And xmlData.Name = strCat And Not xmlData.IsEmptyElement) Or strCat = "" Then
                Do While xmlData.Read
                    If xmlData.NodeType = XmlNodeType.EndElement And xmlData.Name = strCat Then
                        Exit Do
                    End If

                    If xmlData.NodeType = XmlNodeType.Element And xmlData.Name = "item" Then
                        ' ReDim Preserve adds one slot per item while keeping earlier values; a
                        ' slot stays Nothing until a matching value is read.
                        ReDim Preserve strNodeValues(0 To i)
                        ReDim Preserve strSortValues(0 To i)
                        Do While xmlData.Read
                            If xmlData.NodeType = XmlNodeType.EndElement And xmlData.Name = "item" Then
                                Exit Do
                            End If

                            If xmlData.NodeType = XmlNodeType.Element And xmlData.Name = strGetNode Then
                                Do While xmlData.Read
                                    If xmlData.NodeType = XmlNodeType.EndElement And xmlData.Name = strGetNode Then
                                        Exit Do
                                    End If

                                    If (xmlData.NodeType = XmlNodeType.Text) Or (xmlData.NodeType = XmlNodeType.CDATA) Then
                                        ' If an element holds several text or CDATA nodes, only
                                        ' the last is kept, since each one overwrites the slot.
                                        strNodeValues(i) = xmlData.Value
                                        ' When the value element and the sort element are the
                                        ' same, the sort key must be taken here. This loop
                                        ' consumes the element up to its end tag, so the sort
                                        ' branch below sees an EndElement and never matches.
                                        If strGetNode = strSortNode Then strSortValues(i) = xmlData.Value
                                    End If
                                Loop
                            End If

                            If strSortNode <> "" AndAlso _
                               xmlData.NodeType = XmlNodeType.Element And xmlData.Name = strSortNode Then
                                Do While xmlData.Read
                                    If xmlData.NodeType = XmlNodeType.EndElement And xmlData.Name = strSortNode Then
                                        Exit Do
                                    End If

                                    ' Only Text nodes are taken as sort keys here, so CDATA
                                    ' content in a separate sort element leaves the key empty.
                                    If xmlData.NodeType = XmlNodeType.Text Then
                                        strSortValues(i) = xmlData.Value
                                    End If
                                Loop
                            End If
                        Loop
                        i += 1
                    End If
                Loop
            End If
        Loop
        xmlData.Close()

        ' When no item was found, the arrays were never dimensioned. ReDim to -1 turns them into
        ' zero-length arrays, so callers get an empty result instead of Nothing.
        If strNodeValues Is Nothing Then
            ReDim strNodeValues(-1)
        End If
        If strSortValues Is Nothing Then
            ReDim strSortValues(-1)
        End If

        For i = 0 To strNodeValues.Length - 1
            ' Slots for items that lacked a field become empty strings, so no Nothing value
            ' reaches Sort or the caller.
            If strNodeValues(i) Is Nothing Then strNodeValues(i) = ""
            If strSortValues(i) Is Nothing Then strSortValues(i) = ""
        Next

        '並び替えをする。
        If strSortNode <> "" Then
            ' Without strSortNode the values stay in document order. For example, items with
            ' strGetNode texts "B","A" and strSortNode texts "2","1" give {"B","A"} and {"2","1"},
            ' which are passed together to Sort. If the two lengths differ, the function returns
            ' Nothing.
            If strSortValues.Length = strNodeValues.Length Then
                strNodeValues = Sort(strNodeValues, strSortValues)
            Else
                Return Nothing
            End If
        End If

        Return strNodeValues
    End Function


    '*********************************************************
    '* 関数名：InsUpSetItem
    '* 処理概要：ＸＭＬファイルに情報を登録・更新する。
    '*********************************************************
    Public Sub InsUpSetItem(ByVal strKey As String, _
                            ByVal strValue1 As String, _
                            ByVal strValue2 As String)

        ' Inserts or replaces one item in the settings category. Any item with the same key is
        ' removed, then a new item with value1, value2 and the key attribute is appended, so an
        ' updated item moves to the end. The file is saved at once.
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(strXmlFilePath)
        Dim rootNode As XmlElement = xmlDoc.DocumentElement
        Dim ndList As XmlNodeList = rootNode.ChildNodes

        '登録するcatのノードの格納先
        Dim xmlNode As XmlElement
        Dim i As Int16

        'catを探してnodeに代入
        For i = 0 To ndList.Count - 1
            ' There is no Exit For, so if several settings elements exist the last one wins. The
            ' category must exist, as CreateXml makes it; otherwise xmlNode stays Nothing and
            ' reading its ChildNodes below throws.
            If "settings" = ndList.Item(i).Name Then
                xmlNode = ndList.Item(i)
            End If
        Next

        '同じKeyがあったら削除
        ndList = xmlNode.ChildNodes
        For i = 0 To ndList.Count - 1
            ' Every child of the category must be an element for this cast to succeed. Only the
            ' first item with the key is removed. Exit For is also needed because ChildNodes is
            ' live and shrinks after RemoveChild, which shifts later indexes.
            If strKey = CType(ndList.Item(i), XmlElement).GetAttribute("key") Then
                xmlNode.RemoveChild(ndList.Item(i))
                Exit For
            End If
        Next
        '新しい情報をセットする
        Dim itemNode As XmlElement = xmlDoc.CreateElement("item")
        Dim value1Node As XmlElement = xmlDoc.CreateElement("value1")
        Dim value2Node As XmlElement = xmlDoc.CreateElement("value2")
        Dim keyAttr As XmlAttribute = xmlDoc.CreateAttribute("key")
        keyAttr.Value = strKey

        ' InnerText escapes markup characters, so each value is stored as plain text and reads
        ' back unchanged through InnerText.
        value1Node.InnerText = strValue1
        value2Node.InnerText = strValue2

        itemNode.AppendChild(value1Node)
        itemNode.AppendChild(value2Node)
        itemNode.Attributes.Append(keyAttr)

        xmlNode.AppendChild(itemNode)

        xmlDoc.Save(strXmlFilePath)
    End Sub
    '*********************************************************
    '* 関数名：InsUpSctItem
    '* 処理概要：ＸＭＬファイルに情報を登録・更新する。
    '*********************************************************
    Public Sub InsUpSctItem(ByVal strKey As String, _
                            ByVal strText As String, _
                            ByVal strSort As String, _
                            ByVal strFrequency As String)

        ' Applies the same remove-then-append update as InsUpSetItem to the shortcuts category,
        ' writing text, sort and frequency children in that order.
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(strXmlFilePath)
        Dim rootNode As XmlElement = xmlDoc.DocumentElement
        Dim ndList As XmlNodeList = rootNode.ChildNodes

        '登録するcatのノードの格納先
        Dim xmlNode As XmlElement
        Dim i As Int16

        '登録するcatを探してnodeに代入
        For i = 0 To ndList.Count - 1
            If "shortcuts" = ndList.Item(i).Name Then
                xmlNode = ndList.Item(i)
            End If
        Next

        '同じkeyがあれば削除
        ndList = xmlNode.ChildNodes
        For i = 0 To ndList.Count - 1
            If strKey = CType(ndList.Item(i), XmlElement).GetAttribute("key") Then
                xmlNode.RemoveChild(ndList.Item(i))
                Exit For
            End If
        Next

        '新しい情報をセットする
        Dim itemNode As XmlElement = xmlDoc.CreateElement("item")
        Dim textNode As XmlElement = xmlDoc.CreateElement("text")
        Dim sortNode As XmlElement = xmlDoc.CreateElement("sort")
        Dim frequencyNode As XmlElement = xmlDoc.CreateElement("frequency")
        Dim keyAttr As XmlAttribute = xmlDoc.CreateAttribute("key")
        keyAttr.Value = strKey

        textNode.InnerText = strText
        sortNode.InnerText = strSort
        frequencyNode.InnerText = strFrequency

        itemNode.AppendChild(textNode)
        itemNode.AppendChild(sortNode)
        itemNode.AppendChild(frequencyNode)
        itemNode.Attributes.Append(keyAttr)

        xmlNode.AppendChild(itemNode)

        xmlDoc.Save(strXmlFilePath)
    End Sub

    '*********************************************************
    '* 関数名：InsUpScheduleItem
    '* 処理概要：ＸＭＬファイルに情報を登録・更新する。
    '*********************************************************
    Public Sub InsUpScheduleItem(ByVal strKey As String, _
                                 ByVal strType As String, _
                                 ByVal strTitle As String, _
                                 ByVal strExePath As String, _
                                 ByVal strSet As String)

        ' Applies the same remove-then-append update to the schedule category, writing type,
        ' title, exepath and set children in that order.
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(strXmlFilePath)
        Dim rootNode As XmlElement = xmlDoc.DocumentElement
        Dim ndList As XmlNodeList = rootNode.ChildNodes

        '登録するcatのノードの格納先
        Dim xmlNode As XmlElement
        Dim i As Int16

        '登録するcatを探してnodeに代入
        For i = 0 To ndList.Count - 1
            If "schedule" = ndList.Item(i).Name Then
                xmlNode = ndList.Item(i)
            End If
        Next

        '同じkeyがあれば削除
        ndList = xmlNode.ChildNodes
        For i = 0 To ndList.Count - 1
            If strKey = CType(ndList.Item(i), XmlElement).GetAttribute("key") Then
                xmlNode.RemoveChild(ndList.Item(i))
                Exit For
            End If
        Next

        '新しい情報をセットする
        Dim itemNode As XmlElement = xmlDoc.CreateElement("item")
        Dim typeNode As XmlElement = xmlDoc.CreateElement("type")
        Dim titleNode As XmlElement = xmlDoc.CreateElement("title")
        Dim exePathNode As XmlElement = xmlDoc.CreateElement("exepath")
        Dim setNode As XmlElement = xmlDoc.CreateElement("set")
        Dim keyAttr As XmlAttribute = xmlDoc.CreateAttribute("key")
        keyAttr.Value = strKey

        typeNode.InnerText = strType
        titleNode.InnerText = strTitle
        exePathNode.InnerText = strExePath
        setNode.InnerText = strSet

        itemNode.AppendChild(typeNode)
        itemNode.AppendChild(titleNode)
        itemNode.AppendChild(exePathNode)
        itemNode.AppendChild(setNode)
        itemNode.Attributes.Append(keyAttr)

        xmlNode.AppendChild(itemNode)

        xmlDoc.Save(strXmlFilePath)
    End Sub

    '*********************************************************
    '* 関数名：InsUpRssItem
    '* 処理概要：ＸＭＬファイルに情報を登録・更新する。
    '*********************************************************
    Public Sub InsUpRssItem(ByVal strKey As String, _
                            ByVal strGetInfoNode As String, _
                            ByVal strGetCat As String, _
                            ByVal strCatNode As String, _
                            ByVal strTitle As String, _
                            ByVal strGroup As String, _
                            ByVal strSort As String, _
                            ByVal strSet As String, _
                            ByVal strStatus As String)

        ' Applies the same remove-then-append update to the rss category, writing eight child
        ' elements in a fixed order, one for each argument after the key.
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(strXmlFilePath)
        Dim rootNode As XmlElement = xmlDoc.DocumentElement
        Dim ndList As XmlNodeList = rootNode.ChildNodes

        '登録するcatのノードの格納先
        Dim xmlNode As XmlElement
        Dim i As Int16

        '登録するcatを探してnodeに代入
        For i = 0 To ndList.Count - 1
            If "rss" = ndList.Item(i).Name Then
                xmlNode = ndList.Item(i)
            End If
        Next

        '同じkeyがあれば削除
        ndList = xmlNode.ChildNodes
        For i = 0 To ndList.Count - 1
            If strKey = CType(ndList.Item(i), XmlElement).GetAttribute("key") Then
                xmlNode.RemoveChild(ndList.Item(i))
                Exit For
            End If
        Next

        '新しい情報をセットする
        Dim itemNode As XmlElement = xmlDoc.CreateElement("item")
        Dim getInfoNodeNode As XmlElement = xmlDoc.CreateElement("getinfonode")
        Dim GetCatNode As XmlElement = xmlDoc.CreateElement("getcat")
        Dim CatNodeNode As XmlElement = xmlDoc.CreateElement("catnode")
        Dim TitleNode As XmlElement = xmlDoc.CreateElement("title")
        Dim GroupNode As XmlElement = xmlDoc.CreateElement("group")
        Dim sortNode As XmlElement = xmlDoc.CreateElement("sort")
        Dim setNode As XmlElement = xmlDoc.CreateElement("set")
        Dim statusNode As XmlElement = xmlDoc.CreateElement("status")
        Dim keyAttr As XmlAttribute = xmlDoc.CreateAttribute("key")
        keyAttr.Value = strKey

        getInfoNodeNode.InnerText = strGetInfoNode
        GetCatNode.InnerText = strGetCat
        CatNodeNode.InnerText = strCatNode
        TitleNode.InnerText = strTitle
        GroupNode.InnerText = strGroup
        sortNode.InnerText = strSort
        setNode.InnerText = strSet
        statusNode.InnerText = strStatus

        itemNode.AppendChild(getInfoNodeNode)
        itemNode.AppendChild(GetCatNode)
        itemNode.AppendChild(CatNodeNode)
        itemNode.AppendChild(TitleNode)
        itemNode.AppendChild(GroupNode)
        itemNode.AppendChild(sortNode)
        itemNode.AppendChild(setNode)
        itemNode.AppendChild(statusNode)
        itemNode.Attributes.Append(keyAttr)

        xmlNode.AppendChild(itemNode)

        xmlDoc.Save(strXmlFilePath)
    End Sub

    '*********************************************************
    '* 関数名：RemoveItem
    '* 処理概要：ＸＭＬファイルから情報を削除する。
    '*********************************************************
    Public Sub RemoveItem(ByVal strCat As String, _
                          ByVal strKey As String)

        ' Deletes the first item whose key attribute matches strKey from the last root child named
        ' strCat. The file is saved whenever the category exists, even if no key matched; an
        ' unknown category leaves the file untouched.
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(strXmlFilePath)
        Dim rootNode As XmlElement = xmlDoc.DocumentElement
        Dim ndList As XmlNodeList = rootNode.ChildNodes

        Dim xmlNodeRe As XmlElement = Nothing
        Dim xmlNode As XmlElement
        Dim i As Int16

        'catを探してnodeに代入
        For i = 0 To ndList.Count - 1
            If strCat = ndList.Item(i).Name Then
                xmlNodeRe = ndList.Item(i)
            End If
        Next

        If xmlNodeRe IsNot Nothing Then
            Dim ndList2 As XmlNodeList = xmlNodeRe.ChildNodes

            'keyを探してnodeを削除
            For i = 0 To ndList2.Count - 1
                xmlNode = ndList2.Item(i)
                ' Stopping right after RemoveChild avoids indexing the live ChildNodes list after
                ' it has shrunk.
                If strKey = xmlNode.GetAttribute("key") Then
                    xmlNodeRe.RemoveChild(ndList2.Item(i))
                    Exit For
                End If
            Next

            xmlDoc.Save(strXmlFilePath)
        End If
    End Sub

    '*********************************************************
    '* 関数名：RemoveAllItem
    '* 処理概要：ＸＭＬファイルから情報を削除する。
    '*********************************************************
    Public Sub RemoveAllItem(ByVal strCat As String)

        ' Empties each root child named strCat. RemoveAll drops the element's children and
        ' attributes but keeps the element itself, so later InsUp calls still find the category.
        ' The file is saved even when nothing matched.
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(strXmlFilePath)
        Dim rootNode As XmlElement = xmlDoc.DocumentElement
        Dim ndList As XmlNodeList = rootNode.ChildNodes

        'catを探してnodeをすべて削除する
        For i As Int16 = 0 To ndList.Count - 1
            If strCat = ndList.Item(i).Name Then
                CType(ndList.Item(i), XmlElement).RemoveAll()
            End If
        Next

        xmlDoc.Save(strXmlFilePath)
    End Sub

    '*********************************************************
    '* 関数名：CreateCloneXml
    '* 処理概要：コピー用にＸＭＬファイルを作成する。
    '*********************************************************
    Public Function CreateCloneXml(ByVal strUrl As String, ByVal strMakeFileName As String) As Int16
        ' Copies the XML at strUrl, which Load accepts as a file path or a URL, into
        ' strMakeFileName by parsing and re-saving it. It returns 1 after a message when loading
        ' or parsing fails, and 0 after the save. Errors from Save are not caught and reach the
        ' caller. The stored path is not used.
        Dim xmlDoc As New XmlDocument
        xmlDoc.XmlResolver = Nothing
        Try
            xmlDoc.Load(strUrl)
        Catch ex As Exception
            MsgBox("ＸＭＬ解析中にエラーが発生しました。", vbExclamation, "エラー")
            CreateCloneXml = 1
            Exit Function
        End Try

        xmlDoc.Save(strMakeFileName)
        CreateCloneXml = 0
    End Function


    ''' <summary>
    ''' Returns True whenever a non-empty path is stored, which happens after a successful
    ''' constructor load or after strXmlPath is assigned. Otherwise the Get returns the default
    ''' False, and a Nothing path compares equal to "" in Visual Basic. Setting this property has no
    ''' effect.
    ''' </summary>
    Public Property blnParsed() As Boolean
        Get
            If strXmlFilePath <> "" Then
                blnParsed = True
            End If
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' A path assigned here is not checked by loading, yet blnParsed then reports True. Every later
    ''' call reads and writes this file.
    ''' </summary>
    Public Property strXmlPath() As String
        Get
            strXmlPath = strXmlFilePath
        End Get
        Set(ByVal Value As String)
            strXmlFilePath = Value
        End Set
    End Property
End Class
