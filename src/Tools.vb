Imports System.Xml

Public Class Tools
    ''' <summary>
    ''' Loads xmlFile while checking it against xsdFile for namespace nSpace. With no validation
    ''' handler attached, a schema error throws instead of returning a document.
    ''' </summary>
    Public Shared Function LoadValidXML(ByVal xmlFile As String, ByVal xsdFile As String, ByVal nSpace As String) As XmlDocument

        Dim validatingReader As XmlValidatingReader = Nothing
        Dim xmlDoc As New Xml.XmlDocument
        Try

            ' create XMLTextReader from source file
            '************************************************' 
            Dim xmlTextReader As New XmlTextReader(xmlFile)

            ' create and initialize a validating reader
            '**********************************************' 
            validatingReader = New XmlValidatingReader(xmlTextReader)

            validatingReader.Schemas.Add(nSpace, xsdFile)
            ' With no resolver, external resources referenced from the document are not fetched.
            xmlTextReader.XmlResolver = Nothing

            xmlDoc.Load(validatingReader)

            LoadValidXML = xmlDoc
        Finally
            validatingReader.Close()
        End Try

    End Function

    ''' <summary>
    ''' Takes the second top-level node of mergeDoc, which is the root element only when an XML
    ''' declaration comes first. outDoc must have at least one child.
    ''' </summary>
    Public Shared Sub MergeRoot(ByVal outDoc As XmlNode, ByVal mergeDoc As Xml.XmlDocument)

        MergeNode(outDoc.ChildNodes(0).OwnerDocument, outDoc, mergeDoc.ChildNodes(1), Nothing)

    End Sub

    ''' <summary>
    ''' Finds the child of outParent with the same name and, when nameAttr is given, a matching
    ''' "&lt;Name&gt;ID" attribute. If none is found, the node is deep-copied in. Otherwise its
    ''' attributes overwrite or extend the found node's, and its child elements are merged
    ''' recursively.
    ''' </summary>
    Private Shared Sub MergeNode(ByRef owner As XmlDocument, ByRef outParent As XmlNode, ByRef node As XmlNode, ByRef nameAttr As XmlAttribute)

        Dim keyAttr As String = node.LocalName & "ID"
        Dim filter As String = ""

        Dim nsmgr As XmlNamespaceManager = New XmlNamespaceManager(owner.NameTable)
        ' Binds a prefix to the node's namespace so the XPath matches namespaced element names.
        nsmgr.AddNamespace("zzz", node.NamespaceURI)
        If Not (nameAttr Is Nothing) Then
            ' XPath has no escapes: a value holding an apostrophe is quoted with double quotes.
            Dim quote As String = If(nameAttr.Value.Contains("'"), """", "'")
            filter = "[@" & keyAttr & "=" & quote & nameAttr.Value & quote & "]"
        End If
        Dim outAttr As XmlAttribute
        ' The local name goes with zzz, since a prefix of the node's own would make two.
        Dim outNode As XmlNode = outParent.SelectSingleNode("zzz:" & node.LocalName & filter, nsmgr)
        If outNode Is Nothing Then
            outParent.AppendChild(owner.ImportNode(node, True))
        Else
            For Each attr As XmlAttribute In node.Attributes
                outAttr = outNode.Attributes.ItemOf(attr.Name)
                If outAttr Is Nothing Then
                    outNode.Attributes.Append(NewAttribute(outNode.OwnerDocument, attr.Name, attr.Value))
                Else
                    outAttr.Value = attr.Value
                End If
            Next
            For Each child As XmlNode In node.ChildNodes
                keyAttr = child.LocalName & "ID"
                ' A child without an ID attribute matches the first same-named element. Text and
                ' comments have no attributes and are not merged.
                If child.NodeType = XmlNodeType.Element Then MergeNode(owner, outNode, child, child.Attributes.ItemOf(keyAttr))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns "" for a missing attribute, so absent and empty look the same to callers.
    ''' </summary>
    Public Shared Function GetAttributeOrEmpty(ByVal node As XmlNode, ByVal attrName As String) As String

        Dim attr As XmlNode = node.Attributes.GetNamedItem(attrName)
        If Not (attr Is Nothing) Then
            GetAttributeOrEmpty = attr.Value
        Else
            GetAttributeOrEmpty = ""
        End If

    End Function

    Public Shared Function NewAttribute(ByVal xmlDoc As XmlDocument, ByVal name As String, ByVal value As String) As XmlAttribute

        ' Created by xmlDoc so it can be appended to that document's nodes.
        Dim attr As XmlAttribute = xmlDoc.CreateAttribute(name)
        attr.Value = value
        NewAttribute = attr

    End Function

End Class
