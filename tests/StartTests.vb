''' <summary>
''' Checks what Form1 loads at start from its object library, and how the category and object boxes
''' drive the preview. Previews are told apart by image width.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartLoadsLibraryAndFirstPreview()
        Using f = ShowForm1()
            Assert.Equal(New String() {"Buildings", "Vehicles", "Airfield"}, Names(f.categoriesCombo.Items))
            Assert.Equal(0, f.categoriesCombo.SelectedIndex)
            Assert.Equal(New String() {"Hangar", "Control Tower", "Terminal"}, Names(f.ComboBox1.Items))
            Assert.Equal(0, f.ComboBox1.SelectedIndex)
            ' The first object's preview is loaded without any choice by the user.
            Assert.Equal(40, f.previewBox.Image.Width)
        End Using
    End Sub

    <Fact>
    Public Sub AddFileAppendsCategoryAndObjects()
        ' An addTest.xml beside the application is merged into the library when Form1 starts.
        Dim addFile As String = IO.Path.Combine(Application.StartupPath, "addTest.xml")
        IO.File.WriteAllText(addFile, "<objectsLibrary><category name=""Vehicles""><object name=""Bus"" guid=""B1"" image=""tug.bmp""/></category>" &
                             "<category name=""Boats""><object name=""Ferry"" guid=""B2"" image=""tug.bmp""/></category></objectsLibrary>")
        Try
            Using f = ShowForm1()
                ' A known category gets the new objects after its own, and a new category goes
                ' last.
                Assert.Equal(New String() {"Buildings", "Vehicles", "Airfield", "Boats"}, Names(f.categoriesCombo.Items))
                f.categoriesCombo.SelectedIndex = 1
                Assert.Equal(New String() {"Fuel Truck", "Tug", "Bus"}, Names(f.ComboBox1.Items))
                f.categoriesCombo.SelectedIndex = 3
                Assert.Equal(New String() {"Ferry"}, Names(f.ComboBox1.Items))
            End Using
        Finally
            ' It is deleted even on failure, since other tests assert the exact library lists.
            IO.File.Delete(addFile)
        End Try
    End Sub

    <Fact>
    Public Sub ChoosingCategoryAndObjectShowsItsPreview()
        Using f = ShowForm1()
            ' Choosing a category refills the objects and previews the first one.
            f.categoriesCombo.SelectedIndex = 1
            Assert.Equal(New String() {"Fuel Truck", "Tug"}, Names(f.ComboBox1.Items))
            Assert.Equal(52, f.previewBox.Image.Width)
            f.ComboBox1.SelectedIndex = 1
            Assert.Equal(56, f.previewBox.Image.Width)
        End Using
    End Sub

    <Fact>
    Public Sub AboutOpensAndCloses()
        Using f = ShowForm1()
            f.MenuItem7.PerformClick()
            Dim about = Application.OpenForms.OfType(Of ObjectPlacer.AboutForm).Single()
            about.okBtn.PerformClick()
            ' Lets the close be processed before OpenForms is checked.
            Application.DoEvents()
            Assert.Empty(Application.OpenForms.OfType(Of ObjectPlacer.AboutForm))
        End Using
    End Sub

End Class
