''' <summary>
''' Checks the scenery library window against scenery.cfg files written for each test. OpenLibrary
''' points the simulator's registered EXE Path at a fresh temp folder and opens the library from
''' Form1's menu. It keeps the message boxes that came up in the library form's Tag. Rows renders
''' each entry's text with [x] when it is checked.
''' </summary>
Public Class SceneryLibraryTests

    Private Shared Function OpenLibrary(ByVal ParamArray cfg() As String) As ObjectPlacer.SceneryLibraryForm
        Dim folder As String = TempFolder()
        ' With no lines given, no scenery.cfg is written, which the missing-file test relies on.
        If cfg.Length > 0 Then IO.File.WriteAllLines(IO.Path.Combine(folder, "scenery.cfg"), cfg)
        ' This is the value FlightSimInfo.InstalledPath reads.
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Microsoft Games\Flight Simulator\9.0", "EXE Path", folder)
        Using f = ShowForm1()
            Dim shown = Answer(Sub() f.MenuItem13.PerformClick())
            Dim libForm = Application.OpenForms.OfType(Of ObjectPlacer.SceneryLibraryForm).Single()
            libForm.Tag = shown
            Return libForm
        End Using
    End Function

    Private Shared Function Rows(ByVal libForm As ObjectPlacer.SceneryLibraryForm) As String()
        Dim list = libForm.CheckedListBox1
        Return Enumerable.Range(0, list.Items.Count).Select(Function(i) list.Items(i).ToString() & If(list.GetItemChecked(i), " [x]", "")).ToArray()
    End Function

    <Fact>
    Public Sub ListsAreasAndMovesThem()
        Using libForm = OpenLibrary("[General]", "Title=World", "", "[Area.001]", "Title=Base", "Local=Scenery\Base", "Layer=1", "Active=TRUE", "Required=TRUE",
                                "[Area.002]", "Title=Addon", "Local=Addon Scenery", "Layer=2", "Active=FALSE", "Required=FALSE",
                                "[Area.003]", "Title=Mine", "Local=Addon Scenery\Mine", "Layer=10", "Active=TRUE", "Required=FALSE")
            Assert.Empty(CType(libForm.Tag, List(Of String)))
            ' Areas come out highest Layer first as title, two tabs and layer; [General] is not
            ' listed, and Active=TRUE sets the check.
            Assert.Equal({"Mine" & vbTab & vbTab & "10 [x]", "Addon" & vbTab & vbTab & "2", "Base" & vbTab & vbTab & "1 [x]"}, Rows(libForm))
            libForm.CheckedListBox1.SelectedIndex = 1
            Assert.Equal("Addon Scenery", libForm.localPathLabel.Text)

            ' Moves trade the layers and carry the check marks along.
            libForm.upBtn.PerformClick()
            ' Addon at layer 2 trades with Mine at 10, so the rows keep layers 10, 2, 1 by
            ' position while each area keeps its own check and the selection follows Addon.
            Assert.Equal({"Addon" & vbTab & vbTab & "10", "Mine" & vbTab & vbTab & "2 [x]", "Base" & vbTab & vbTab & "1 [x]"}, Rows(libForm))
            Assert.Equal(0, libForm.CheckedListBox1.SelectedIndex)
            Assert.False(CType(libForm.CheckedListBox1.Items(0), ObjectPlacer.SceneryArea).IsActive)
            ' Up on the first row changes nothing.
            libForm.upBtn.PerformClick()
            Assert.Equal(0, libForm.CheckedListBox1.SelectedIndex)
            Assert.StartsWith("Addon", Rows(libForm)(0))

            libForm.downBtn.PerformClick()
            libForm.downBtn.PerformClick()
            ' Two Downs carry Addon to the bottom, where it takes layer 1.
            Assert.Equal({"Mine" & vbTab & vbTab & "10 [x]", "Base" & vbTab & vbTab & "2 [x]", "Addon" & vbTab & vbTab & "1"}, Rows(libForm))
            Assert.Equal(2, libForm.CheckedListBox1.SelectedIndex)
            ' Down on the last row leaves it there.
            libForm.downBtn.PerformClick()
            Assert.Equal(2, libForm.CheckedListBox1.SelectedIndex)
            Assert.StartsWith("Addon", Rows(libForm)(2))
        End Using
    End Sub

    <Fact>
    Public Sub MissingConfigShowsTheError()
        Using libForm = OpenLibrary()
            Assert.Equal({"error reading Scenery.cfg file"}, CType(libForm.Tag, List(Of String)))
            Assert.Empty(Rows(libForm))
        End Using
    End Sub

    <Fact>
    Public Sub BadLayerKeepsAreasReadBefore()
        ' Layer=two stops the read at that area: the error shows, Base stays, and neither Broken
        ' nor Never is listed.
        Using libForm = OpenLibrary("[Area.001]", "Title=Base", "Layer=1", "Active=TRUE", "[Area.002]", "Title=Broken", "Layer=two", "[Area.003]", "Title=Never", "Layer=3")
            Assert.Equal({"error reading Scenery.cfg file"}, CType(libForm.Tag, List(Of String)))
            Assert.Equal({"Base" & vbTab & vbTab & "1 [x]"}, Rows(libForm))
        End Using
    End Sub

End Class
