Public Class GenerateTests

    Private Shared Function Generate(ByVal f As ObjectPlacer.Form1, ByVal path As String) As List(Of String)
        Return Answer(Sub() f.GenerateButton.PerformClick(), path)
    End Function

    <Fact>
    Public Sub GenerateCompilesSavedPlacements()
        Dim path As String = IO.Path.Combine(TempFolder(), "field.xml")
        Using f = ShowForm1()
            f.AddButton.PerformClick()
            f.categoriesCombo.SelectedIndex = 2
            f.AddButton.PerformClick()
            Assert.Equal({"BGL file created: " & path.Replace(".xml", ".BGL")}, Generate(f, path))
            Dim records = IO.File.ReadAllLines(path.Replace(".xml", ".BGL"))
            Assert.Equal({"3F2A1C10-5B7E-4D21-9A01-000000000001", "31", "34", "0", "0", "1.0"}, records(0).Split(vbTab))
            Assert.StartsWith("3F2A1C10-5B7E-4D21-9A01-000000000006", records(1))
        End Using
    End Sub

    <Fact>
    Public Sub GenerateReportsMissingOrFailingCompiler()
        Dim folder As String = TempFolder()
        Dim path As String = IO.Path.Combine(folder, "field.xml")
        Dim compiler As String = IO.Path.Combine(Application.StartupPath, "BGLComp.exe")
        Using f = ShowForm1()
            f.AddButton.PerformClick()
            IO.File.Move(compiler, compiler & ".away")
            Try
                Assert.Equal({"BGLComp not found in application folder, you will need to create BGL manualy. XML created: " & path}, Generate(f, path))
                ' Only the first Generate without the compiler warns; a second one reports just
                ' the XML.
                Assert.Equal({"XML file created: " & path}, Generate(f, path))
            Finally
                ' The compiler lives in the shared application folder, so it is put back even when
                ' an assert fails.
                IO.File.Move(compiler & ".away", compiler)
            End Try

            ' A latitude with a stray quote makes the compile step fail, as the message and the
            ' missing BGL show.
            f.latitude.Text = "N31"""
            f.ModButton.PerformClick()
            Assert.Equal({"XML file created: " & path & " but BGLComp failed creating BGL file"}, Generate(f, path))
            Assert.False(IO.File.Exists(path.Replace(".xml", ".BGL")))
        End Using
    End Sub

    <Fact>
    Public Sub CancelledSaveCompilesNothing()
        Using f = ShowForm1()
            f.AddButton.PerformClick()
            ' A cancelled save dialog shows no box and leaves the title untitled.
            Assert.Empty(Generate(f, Nothing))
            Assert.Equal("Object Placer : Untitled", f.Text)
        End Using
    End Sub

End Class
