' Saves a TreeView to XML and loads it back, and rebuilds frmMain.PrintListTv2 from the tree in
' both directions. Each tree node becomes a nested node element under a TV root, with text and
' checked attributes and an optional tag attribute. Every node passes through AddToPrintList in
' document order. That method fills the shared currentCopy from level 1 and level 3 nodes and adds
' it to the list at each level 4 node, so the tree must follow that depth layout. Only
' SerializeTreeView clears the list before filling it.
Imports System.Xml
Imports System.Text
Imports System.IO

Module SaveLoadXML

    Private Const XmlNodeTagAtt As String = "tag"
    Private Const XmlNodeChecked As String = "checked"
    Private XmlNodeTag As String = "node"
    Private XmlNodeTextAtt As String = "text"
    ''' <summary>
    ''' One CopiesPrinting value serves every entry. The printer name and keyword set at levels 1
    ''' and 3 carry over to each later level 4 node until another node at that level replaces them.
    ''' </summary>
    Private currentCopy As New frmMain.CopiesPrinting

    Public Sub SerializeTreeView(treeView As TreeView, fileName As String)
        Dim textWriter As New XmlTextWriter(fileName, Encoding.UTF8)
        textWriter.WriteStartDocument()
        textWriter.WriteStartElement("TV")
        frmMain.PrintListTv2.Clear()
        SaveNodes(treeView.Nodes, textWriter)
        textWriter.WriteEndElement()
        textWriter.Close()
    End Sub

    Private Sub SaveNodes(nodesCollection As TreeNodeCollection, textWriter As XmlTextWriter)
        For index As Integer = 0 To nodesCollection.Count - 1
            Dim node As TreeNode = nodesCollection(index)
            AddToPrintList(node)
            textWriter.WriteStartElement(XmlNodeTag)
            ' AddToPrintList has already run, so the list gets the text with any carriage returns
            ' still in it; here they are removed from the tree node itself as well as from the
            ' output.
            node.Text = Replace(node.Text, vbCr, "")
            textWriter.WriteAttributeString(XmlNodeTextAtt, node.Text)
            ' CStr writes True or False, which Boolean.Parse reads back when the file is loaded.
            textWriter.WriteAttributeString(XmlNodeChecked, CStr(node.Checked))
            If node.Tag IsNot Nothing Then
                textWriter.WriteAttributeString(XmlNodeTagAtt, node.Tag.ToString())
            End If
            If node.Nodes.Count > 0 Then
                ' The recursion writes children before the parent's end tag, so the XML nesting
                ' mirrors the tree depth.
                SaveNodes(node.Nodes, textWriter)
            End If
            textWriter.WriteEndElement()
        Next
    End Sub

    Private Sub AddToPrintList(ByVal node As TreeNode)
        ' Level counts from 0 at the roots; level 0 and level 2 nodes leave the list untouched.
        If node.Level = 1 Then currentCopy.PrinterName = node.Text
        If node.Level = 3 Then currentCopy.Keyword = node.Text
        If node.Level = 4 Then
            currentCopy.Description = node.Text
            currentCopy.SignIt = node.Checked
            ' Every description except that exact text gets a trailing carriage return.
            If node.Text <> "ΠΡΩΤΟΤΥΠΟ" Then currentCopy.Description &= vbCr
            frmMain.PrintListTv2.Add(currentCopy)
        End If
    End Sub

    Public Sub DeserializeTreeView(treeView As TreeView, fileName As String)
        Dim textReader As XmlTextReader = Nothing
        Try
            treeView.BeginUpdate()
            textReader = New XmlTextReader(fileName)
            ' With Prohibit, the reader throws on a DTD instead of processing it.
            textReader.DtdProcessing = DtdProcessing.Prohibit
            Dim parentNode As TreeNode = Nothing
            While textReader.Read()
                Select Case textReader.NodeType
                    Case XmlNodeType.Element
                        If textReader.Name = XmlNodeTag Then
                            Dim newNode As New TreeNode()
                            ' This is read before MoveToAttribute moves the reader off the element
                            ' onto its attributes.
                            Dim isEmptyElement As Boolean = textReader.IsEmptyElement
                            Dim attributeCount As Integer = textReader.AttributeCount
                            If attributeCount > 0 Then
                                For i As Integer = 0 To attributeCount - 1
                                    textReader.MoveToAttribute(i)
                                    SetAttributeValue(newNode, textReader.Name, textReader.Value)
                                Next
                            End If
                            If parentNode IsNot Nothing Then
                                parentNode.Nodes.Add(newNode)
                            Else
                                treeView.Nodes.Add(newNode)
                            End If
                            ' Only an element with its own end tag becomes the parent of what
                            ' follows. A self-closing node element produces no EndElement, so
                            ' parentNode must not move to it.
                            If Not isEmptyElement Then
                                parentNode = newNode
                            End If
                            ' The attributes are set and the node is already in the tree at this
                            ' point, so Level, Text and Checked are final when the print list
                            ' reads them.
                            AddToPrintList(newNode)

                        End If
                    Case XmlNodeType.EndElement
                        If textReader.Name = XmlNodeTag Then
                            ' On each closing node tag the reader climbs back one level. At a
                            ' root, Parent is Nothing, so the next element goes to the tree's top
                            ' level.
                            parentNode = parentNode.Parent
                        End If
                    Case XmlNodeType.XmlDeclaration

                    Case XmlNodeType.None
                        Exit Sub
                    Case XmlNodeType.Text
                        ' Text inside a node element becomes a child tree node carrying that text.
                        parentNode.Nodes.Add(textReader.Value)
                    Case XmlNodeType.Attribute

                End Select
            End While
        Finally
            treeView.EndUpdate()
            ' EndUpdate runs from Finally, so the control resumes drawing even when reading
            ' throws.
            textReader.Close()
        End Try
    End Sub

    Private Sub SetAttributeValue(node As TreeNode, propertyName As String, value As String)
        If propertyName = XmlNodeTextAtt Then
            node.Text = value
        ElseIf propertyName = XmlNodeChecked Then
            ' Boolean.Parse accepts True or False in any letter case and throws on anything else,
            ' which ends the load.
            node.Checked = Boolean.Parse(value)
        ElseIf propertyName = XmlNodeTagAtt Then
            node.Tag = value
        End If
    End Sub

End Module
