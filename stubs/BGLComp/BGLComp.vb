' Stand-in for BGLComp.exe, the flight simulator SDK's scenery compiler, which can't be had here.
' It loads the scenery XML named by its one argument and writes beside it, under the same name
' with the extension BGL, one plain text record per SceneryObject: library object name, lat, lon,
' alt, heading and scale as given. A file that isn't well-formed XML gets no output and exit code 1.
Module BGLComp

    Function Main(ByVal args As String()) As Integer
        Dim doc As New Xml.XmlDocument
        doc.XmlResolver = Nothing
        Try
            doc.Load(args(0))
        Catch ex As Xml.XmlException
            Console.Error.WriteLine(args(0) & ": " & ex.Message)
            Return 1
        End Try

        Dim records As New List(Of String)
        For Each obj As Xml.XmlElement In doc.SelectNodes("/FSData/SceneryObject")
            Dim libObj As Xml.XmlElement = obj.SelectSingleNode("LibraryObject")
            records.Add(String.Join(vbTab, libObj.GetAttribute("name"), obj.GetAttribute("lat"), obj.GetAttribute("lon"), _
                obj.GetAttribute("alt"), obj.GetAttribute("heading"), libObj.GetAttribute("scale")))
        Next
        IO.File.WriteAllLines(IO.Path.ChangeExtension(args(0), "BGL"), records.ToArray())
        Return 0
    End Function

End Module
