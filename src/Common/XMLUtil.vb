Imports System.Xml

Namespace Global.briretor.Common.Util

    Public Enum DirectionType
        Up = 0
        Down = 1
    End Enum

    ''' <summary>
    ''' The project file's XML: nodes are found by name and their attributes are written as text.
    ''' </summary>
    Public Class XMLUtil

        Public Shared Function LoadDocumentFromFile(ByVal FilePath As String) As XmlDocument
            Dim objDoc As New XmlDocument

            objDoc.Load(FilePath)

            Return objDoc
        End Function

        Public Shared Function CreateNewDocument(ByVal RootName As String) As XmlDocument
            Dim objDoc As New XmlDocument

            objDoc.AppendChild(objDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            objDoc.AppendChild(objDoc.CreateElement(RootName))

            Return objDoc
        End Function

        ''' <summary>
        ''' The first element of that name anywhere in the document, or Nothing.
        ''' </summary>
        Public Shared Function FindNode(ByVal NodeName As String, ByVal Doc As XmlDocument) As XmlNode
            Return Doc.GetElementsByTagName(NodeName).Item(0)
        End Function

        Public Shared Function GetNodeAttribValue(ByVal Node As XmlNode, ByVal AttribName As String) As String
            If Node.Attributes(AttribName) Is Nothing Then Return String.Empty

            Return Node.Attributes(AttribName).Value
        End Function

        Public Shared Sub AddDocumentAttribute(ByVal AttribName As String, ByVal Value As String, ByVal Doc As XmlDocument)
            AddNodeAttribute(AttribName, Value, Doc, Doc.DocumentElement)
        End Sub

        Public Shared Function AddDocumentNode(ByVal NodeName As String, ByVal Doc As XmlDocument) As XmlNode
            Return AddChildNodeToNode(NodeName, Doc, Doc.DocumentElement)
        End Function

        Public Shared Function AddChildNodeToNode(ByVal NodeName As String, ByVal Doc As XmlDocument, ByVal Parent As XmlNode) As XmlNode
            Return Parent.AppendChild(Doc.CreateElement(NodeName))
        End Function

        ''' <summary>
        ''' Sets the attribute, adding it when the node lacks it. Nothing is written as "".
        ''' </summary>
        Public Shared Sub AddNodeAttribute(ByVal AttribName As String, ByVal Value As String, ByVal Doc As XmlDocument, ByVal Node As XmlNode)
            Dim objAttrib As XmlAttribute = Node.Attributes(AttribName)

            If objAttrib Is Nothing Then
                objAttrib = Doc.CreateAttribute(AttribName)
                Node.Attributes.Append(objAttrib)
            End If

            objAttrib.Value = If(Value, String.Empty)
        End Sub

        Public Shared Sub RemoveNodeAttribute(ByVal AttribName As String, ByVal Doc As XmlDocument, ByVal Node As XmlNode)
            If Node.Attributes(AttribName) IsNot Nothing Then
                Node.Attributes.Remove(Node.Attributes(AttribName))
            End If
        End Sub

        Public Shared Sub RemoveNode(ByVal Parent As XmlNode, ByVal Index As Integer)
            Parent.RemoveChild(Parent.ChildNodes(Index))
        End Sub

        ''' <summary>
        ''' Removes the node's children; its attributes stay.
        ''' </summary>
        Public Shared Sub RemoveChildNodes(ByVal Node As XmlNode)
            While Node.HasChildNodes
                Node.RemoveChild(Node.FirstChild)
            End While
        End Sub

        ''' <summary>
        ''' The text becomes the node's only child, as a CDATA section.
        ''' </summary>
        Public Shared Sub SetNodeCData(ByVal Text As String, ByVal Doc As XmlDocument, ByVal Node As XmlNode)
            RemoveChildNodes(Node)
            Node.AppendChild(Doc.CreateCDataSection(Text))
        End Sub

        ''' <summary>
        ''' Swaps the child at Index with its neighbour above or below. At either end nothing moves.
        ''' </summary>
        Public Shared Sub MoveChildNode(ByVal Doc As XmlDocument, ByVal ParentName As String, ByVal Index As Integer, ByVal Direction As DirectionType)
            Dim objParent As XmlNode = FindNode(ParentName, Doc)
            Dim objNode As XmlNode = objParent.ChildNodes(Index)

            If Direction = DirectionType.Up Then
                If objNode.PreviousSibling Is Nothing Then Exit Sub
                objParent.InsertBefore(objNode, objNode.PreviousSibling)
            Else
                If objNode.NextSibling Is Nothing Then Exit Sub
                objParent.InsertAfter(objNode, objNode.NextSibling)
            End If
        End Sub

    End Class

End Namespace
