Imports System.Xml
Imports ObjectPlacer

''' <summary>
''' Unit tests of the shared XML helpers in Tools, run on documents built in memory or on small temp
''' files.
''' </summary>
Public Class ToolsTests

    ''' <summary>
    ''' Parses the text into a new document; malformed text throws.
    ''' </summary>
    Private Shared Function Doc(ByVal xml As String) As XmlDocument
        Dim d As New XmlDocument
        d.LoadXml(xml)
        Return d
    End Function

    <Fact>
    Public Sub MergeRootMatchesByIdAndName()
        Dim outDoc = Doc("<?xml version=""1.0""?><lib><cat catID=""a"" color=""red""/><cat catID=""b""/><info v=""1""/><info v=""9""/></lib>")
        Dim mergeDoc = Doc("<?xml version=""1.0""?><lib><cat catID=""b"" color=""blue"" size=""2""/><cat catID=""c""/><info v=""2""/></lib>")
        Tools.MergeRoot(outDoc, mergeDoc)
        ' cat b matches by catID, so the merge attributes overwrite and extend it; the single
        ' merge info replaces the first info's v with 2 while the second keeps 9; cat c has no
        ' match and is appended.
        Assert.Equal("<lib><cat catID=""a"" color=""red"" /><cat catID=""b"" color=""blue"" size=""2"" /><info v=""2"" /><info v=""9"" /><cat catID=""c"" /></lib>",
                     outDoc.DocumentElement.OuterXml)
    End Sub

    <Fact>
    Public Sub MergeRootPassesOverCommentsAndTakesPrefixedNames()
        Dim outDoc = Doc("<?xml version=""1.0""?><lib xmlns:p=""urn:p""><p:cat catID=""a"" v=""1""/><p:cat catID=""b"" v=""1""/></lib>")
        Dim mergeDoc = Doc("<?xml version=""1.0""?><lib xmlns:p=""urn:p""><!-- c --><p:cat catID=""b"" v=""2""/><p:note>text</p:note></lib>")
        Tools.MergeRoot(outDoc, mergeDoc)
        ' The comment is not copied, p:cat b matches by catID under its prefix, and p:note is
        ' appended with its text.
        Assert.Equal("<lib xmlns:p=""urn:p""><p:cat catID=""a"" v=""1"" /><p:cat catID=""b"" v=""2"" /><p:note>text</p:note></lib>",
                     outDoc.DocumentElement.OuterXml)
    End Sub

    <Fact>
    Public Sub LoadValidXmlChecksTheSchema()
        Dim folder As String = TempFolder()
        Dim xsd As String = IO.Path.Combine(folder, "s.xsd")
        IO.File.WriteAllText(xsd, "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema"" targetNamespace=""urn:t"" elementFormDefault=""qualified"">" &
                             "<xs:element name=""n""><xs:complexType><xs:attribute name=""v"" type=""xs:int""/></xs:complexType></xs:element></xs:schema>")
        Dim good As String = IO.Path.Combine(folder, "good.xml")
        Dim bad As String = IO.Path.Combine(folder, "bad.xml")
        IO.File.WriteAllText(good, "<n xmlns=""urn:t"" v=""5""/>")
        IO.File.WriteAllText(bad, "<n xmlns=""urn:t"" v=""five""/>")
        Assert.Equal("5", Tools.LoadValidXML(good, xsd, "urn:t").DocumentElement.GetAttribute("v"))
        ' v must be an xs:int in namespace urn:t, so "five" throws XmlSchemaException instead of
        ' loading.
        Assert.Throws(Of Schema.XmlSchemaException)(Function() Tools.LoadValidXML(bad, xsd, "urn:t"))
    End Sub

    <Fact>
    Public Sub GetAttributeOrEmptyGivesEmptyWhenMissing()
        Dim n = Doc("<n v=""x""/>").DocumentElement
        Assert.Equal("x", Tools.GetAttributeOrEmpty(n, "v"))
        ' A missing attribute gives an empty string rather than Nothing.
        Assert.Equal("", Tools.GetAttributeOrEmpty(n, "w"))
    End Sub

End Class
