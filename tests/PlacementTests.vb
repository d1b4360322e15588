''' <summary>
''' Exercises the placement list: where Add inserts, how selecting a placement reloads the input
''' boxes, Mod and Del on the selection, and saving, reopening and clearing placements as scenery
''' XML. Place fills category, object, latitude and altitude mode before clicking Add. Lats reads
''' back each ObjPlacement's Lat in list order, so asserts compare orderings directly.
''' </summary>
Public Class PlacementTests

    ''' <summary>
    ''' msl True picks altMode index 1, whose placements save with altitudeIsAgl FALSE.
    ''' </summary>
    Private Shared Sub Place(ByVal f As ObjectPlacer.Form1, ByVal category As Integer, ByVal obj As Integer, ByVal lat As String, ByVal msl As Boolean)
        f.categoriesCombo.SelectedIndex = category
        f.ComboBox1.SelectedIndex = obj
        f.latitude.Text = lat
        f.altMode.SelectedIndex = If(msl, 1, 0)
        f.AddButton.PerformClick()
    End Sub

    Private Shared Function Lats(ByVal f As ObjectPlacer.Form1) As String()
        Return f.placedList.Items.Cast(Of ObjectPlacer.ObjPlacement).Select(Function(p) p.Lat).ToArray()
    End Function

    <Fact>
    Public Sub AddInsertsAfterSelection()
        Using f = ShowForm1()
            Place(f, 0, 1, "N1", False)
            Place(f, 1, 0, "N2", True)
            f.placedList.SelectedIndex = 0
            Place(f, 0, 0, "N3", False)
            ' The results fit insertion at SelectedIndex + 1 with the new item selected: N1 lands
            ' at 0 and stays selected, N2 goes to 1, and selecting 0 puts N3 at 1.
            Assert.Equal(New String() {"N1", "N3", "N2"}, Lats(f))
            Assert.Equal(1, f.placedList.SelectedIndex)
            Assert.Equal("3", f.NumPlacedLabel.Text)
            f.placedList.SelectedIndex = -1
            Place(f, 0, 0, "N4", False)
            ' With nothing selected, -1 + 1 puts N4 at the front.
            Assert.Equal("N4", Lats(f)(0))
        End Using
    End Sub

    <Fact>
    Public Sub SelectingPlacementReloadsBoxes()
        Using f = ShowForm1()
            Place(f, 1, 1, "N1", True)
            Place(f, 0, 2, "N2", False)
            ' Index 0 holds N1 because N2 went in after it; selecting it reloads every box from
            ' that placement, including category, object and altitude mode.
            f.placedList.SelectedIndex = 0
            Assert.Equal("N1", f.latitude.Text)
            Assert.Equal(1, f.categoriesCombo.SelectedIndex)
            Assert.Equal("Tug", f.ComboBox1.SelectedItem.ToString())
            Assert.Equal(1, f.altMode.SelectedIndex)
            f.placedList.SelectedIndex = 1
            Assert.Equal("Terminal", f.ComboBox1.SelectedItem.ToString())
            Assert.Equal(0, f.altMode.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub ModReplacesSelected()
        Using f = ShowForm1()
            Place(f, 0, 0, "N1", False)
            Place(f, 0, 0, "N2", False)
            f.placedList.SelectedIndex = 0
            f.latitude.Text = "S9"
            ' Changing the category refills the objects with Airfield's, so the modified placement
            ' becomes a Windsock, the name its list text shows.
            f.categoriesCombo.SelectedIndex = 2
            f.ModButton.PerformClick()
            Assert.Equal(New String() {"S9", "N2"}, Lats(f))
            Assert.Equal("Windsock", f.placedList.Items(0).ToString())
            Assert.Equal(0, f.placedList.SelectedIndex)
            f.placedList.SelectedIndex = -1
            ' Mod and Del both refuse without a selection, with this message box.
            Assert.Equal({"No Item is selected"}, Answer(Sub() f.ModButton.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub DelRemovesSelectedAndKeepsASelection()
        Using f = ShowForm1()
            Place(f, 0, 0, "N1", False)
            Place(f, 0, 0, "N2", False)
            Place(f, 0, 0, "N3", False)
            ' Add left N3 selected, so Del removes the last item and the selection falls to the
            ' new last index, 1.
            f.DelButton.PerformClick()
            Assert.Equal(New String() {"N1", "N2"}, Lats(f))
            Assert.Equal(1, f.placedList.SelectedIndex)
            Assert.Equal("2", f.NumPlacedLabel.Text)
            f.placedList.SelectedIndex = 0
            ' Deleting index 0 keeps index 0 selected, now holding N2.
            f.DelButton.PerformClick()
            Assert.Equal(New String() {"N2"}, Lats(f))
            Assert.Equal(0, f.placedList.SelectedIndex)
            f.placedList.SelectedIndex = -1
            Assert.Equal({"No Item is selected"}, Answer(Sub() f.DelButton.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub SaveOpenRoundTripAndNew()
        Dim folder As String = TempFolder()
        Dim path As String = IO.Path.Combine(folder, "field.xml")
        Using f = ShowForm1()
            f.scaleText.Text = "2.5"
            ' Buildings object 1 is the Control Tower; scale 2.5 goes into its LibraryObject
            ' element.
            Place(f, 0, 1, "N47 39.6180", False)
            Place(f, 1, 0, "S1", True)
            ' MenuItem5 saves through a dialog answered with path and shows no message box.
            Assert.Empty(Answer(Sub() f.MenuItem5.PerformClick(), path))

            Dim doc As New Xml.XmlDocument
            doc.Load(path)
            Dim objs = doc.SelectNodes("/FSData/SceneryObject")
            Assert.Equal(2, objs.Count)
            Assert.Equal("N47 39.6180", objs(0).Attributes("lat").Value)
            Assert.Equal("3F2A1C10-5B7E-4D21-9A01-000000000002", objs(0).SelectSingleNode("LibraryObject/@name").Value)
            Assert.Equal("2.5", objs(0).SelectSingleNode("LibraryObject/@scale").Value)
            ' altMode index 0 saves altitudeIsAgl TRUE, index 1 FALSE.
            Assert.Equal("TRUE", objs(0).Attributes("altitudeIsAgl").Value)
            Assert.Equal("FALSE", objs(1).Attributes("altitudeIsAgl").Value)

            ' MenuItem3 empties the list and resets the count.
            f.MenuItem3.PerformClick()
            Assert.Equal(0, f.placedList.Items.Count)
            Assert.Equal("0", f.NumPlacedLabel.Text)

            ' Reopening shows no box, restores order and names, and selects the last placement,
            ' whose MSL mode reloads into altMode.
            Assert.Empty(Answer(Sub() f.MenuItem4.PerformClick(), path))
            Assert.Equal(New String() {"N47 39.6180", "S1"}, Lats(f))
            Assert.Equal(New String() {"Control Tower", "Fuel Truck"}, Names(f.placedList.Items))
            Assert.Equal(1, f.placedList.SelectedIndex)
            Assert.Equal(1, f.altMode.SelectedIndex)

            Dim copy As String = IO.Path.Combine(folder, "copy.xml")
            Answer(Sub() f.MenuItem11.PerformClick(), copy)
            ' MenuItem11 saves under a new name, and its file must match the first save character
            ' for character.
            Assert.Equal(IO.File.ReadAllText(path), IO.File.ReadAllText(copy))
        End Using
    End Sub

    <Fact>
    Public Sub OpenSkipsUnknownObjectsAndRejectsNonXml()
        Dim folder As String = TempFolder()
        Dim path As String = IO.Path.Combine(folder, "other.xml")
        ' {0} takes the library object name: one unknown name, and one that the library holds.
        Dim placement As String = "<SceneryObject lat=""1"" lon=""2"" alt=""3"" pitch=""0"" bank=""0"" heading=""0"" altitudeIsAgl=""TRUE"" imageComplexity=""NORMAL""><LibraryObject name=""{0}"" scale=""1""/></SceneryObject>"
        IO.File.WriteAllText(path, "<FSData>" & String.Format(placement, "NOT-IN-LIBRARY") & String.Format(placement, "3F2A1C10-5B7E-4D21-9A01-000000000006") & "</FSData>")
        Using f = ShowForm1()
            Assert.Equal({"Some placed objects do not exist in your installed library and hence were not added."}, Answer(Sub() f.MenuItem4.PerformClick(), path))
            ' Only the placement whose name is in the library is kept.
            Assert.Equal("Windsock", f.placedList.Items.Cast(Of Object).Single().ToString())

            IO.File.WriteAllText(path, "not xml")
            ' The list holds less than the file, so Open first offers to save it: cancelled here.
            Assert.Equal({"Error Loading File"}, Answer(Sub() f.MenuItem4.PerformClick(), Nothing, path))
            ' A failed load leaves the list empty instead of keeping the Windsock.
            Assert.Equal(0, f.placedList.Items.Count)
        End Using
    End Sub

End Class
