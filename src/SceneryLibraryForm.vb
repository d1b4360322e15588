''' <summary>
''' Shows the areas listed in the simulator's scenery.cfg as a checked list that the user can
''' reorder and toggle. InitForm parses the file into SceneryArea objects, with the last section on
''' top, and each row's check box mirrors its IsActive flag. The up and down buttons swap
''' neighbouring rows together with their priorities and check marks. Selecting a row copies its
''' check mark back into IsActive and shows its local path.
''' </summary>
Public Class SceneryLibraryForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The constructor does not load the list, so this must be called once the form exists; calling
    ''' it again reloads, since the items are cleared after the file opens.
    ''' </summary>
    Public Sub InitForm()
        LoadMSFSLib()
    End Sub

    Private Sub LoadMSFSLib()
        Dim SimInfo As FlightSimInfo = New FlightSimInfo
        ' The label both shows the path and supplies it as the file to open.
        Label1.Text = SimInfo.InstalledPath & "\scenery.cfg"

        Dim strLine As String
        Dim objStreamReader As System.IO.StreamReader = Nothing
        Dim objNewArea As SceneryArea = Nothing

        Try
            ' Opened inside the Try, so a missing or unreadable file shows the message below.
            objStreamReader = New System.IO.StreamReader(Label1.Text)
            CheckedListBox1.Items.Clear()
            Do
                strLine = objStreamReader.ReadLine
                If strLine.Length > 0 Then
                    ' A bracketed header other than a General one starts a new area. The finished
                    ' area is inserted at index 0, so the list ends in reverse file order, e.g.
                    ' sections A, B, C show as C, B, A.
                    If strLine.Chars(0) = "[" Then
                        If strLine.IndexOf("General") < 0 Then
                            If Not IsNothing(objNewArea) Then '*** Save Previous Area ***
                                CheckedListBox1.Items.Insert(0, objNewArea)
                                CheckedListBox1.SetItemChecked(0, objNewArea.IsActive)
                            End If
                            objNewArea = New SceneryArea
                        End If
                    ElseIf strLine.IndexOf("Title") >= 0 Then
                        If Not IsNothing(objNewArea) Then
                            objNewArea.Title = strLine.Split("=")(1)
                        End If
                    ElseIf strLine.IndexOf("Local") >= 0 Then
                        If Not IsNothing(objNewArea) Then
                            objNewArea.LocalPath = strLine.Split("=")(1)
                        End If
                    ElseIf strLine.IndexOf("Active") >= 0 Then
                        If Not IsNothing(objNewArea) Then
                            ' Only the exact uppercase text TRUE counts, so "True" gives False.
                            objNewArea.IsActive = (strLine.Split("=")(1) = "TRUE")
                        End If
                    ElseIf strLine.IndexOf("Required") >= 0 Then
                        If Not IsNothing(objNewArea) Then
                            objNewArea.IsRequired = (strLine.Split("=")(1) = "TRUE")
                        End If
                    ElseIf strLine.IndexOf("Layer") >= 0 Then
                        If Not IsNothing(objNewArea) Then
                            ' For example, "Layer=12" gives 12, while non-numeric text throws into
                            ' the Catch.
                            objNewArea.Priority = CInt(strLine.Split("=")(1))
                        End If
                    End If
                End If
            Loop Until objStreamReader.Peek() = -1
            ' The last area has no following header to flush it, so it is inserted here.
            If Not IsNothing(objNewArea) Then '*** Save Previous Area ***
                CheckedListBox1.Items.Insert(0, objNewArea)
                CheckedListBox1.SetItemChecked(0, objNewArea.IsActive)
            End If
        Catch
            MsgBox("error reading Scenery.cfg file")
        Finally
            If Not IsNothing(objStreamReader) Then objStreamReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Only the selected row is synced, so a row's IsActive picks up its check mark when the row is
    ''' selected, including after the up and down buttons move the selection.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        If Me.CheckedListBox1.SelectedIndex >= 0 Then
            Dim Area As SceneryArea = Me.CheckedListBox1.Items(CheckedListBox1.SelectedIndex)
            Area.IsActive = CheckedListBox1.GetItemChecked(CheckedListBox1.SelectedIndex)
            localPathLabel.Text = Area.LocalPath
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected area with the one above, and the two trade their priorities and check
    ''' marks. With 10 above and 3 selected, the moved area takes 10 and the other 3.
    ''' </summary>
    Private Sub upBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upBtn.Click
        ' Index 0 has no row above it, and -1 means there is no selection.
        If Me.CheckedListBox1.SelectedIndex > 0 Then
            Dim objTopArea As SceneryArea = Me.CheckedListBox1.Items(Me.CheckedListBox1.SelectedIndex - 1)
            Dim topPriority As Integer = objTopArea.Priority
            Dim topChecked As Boolean = Me.CheckedListBox1.GetItemChecked(Me.CheckedListBox1.SelectedIndex - 1)
            Dim objBtmArea As SceneryArea = Me.CheckedListBox1.Items(Me.CheckedListBox1.SelectedIndex)
            Dim btmChecked As Boolean = Me.CheckedListBox1.GetItemChecked(Me.CheckedListBox1.SelectedIndex)
            objTopArea.Priority = objBtmArea.Priority
            objBtmArea.Priority = topPriority

            Me.CheckedListBox1.Items(Me.CheckedListBox1.SelectedIndex - 1) = Me.CheckedListBox1.Items(Me.CheckedListBox1.SelectedIndex)
            Me.CheckedListBox1.Items(Me.CheckedListBox1.SelectedIndex) = objTopArea
            ' The list may keep a check mark at its position, so the marks are set to follow the items.
            Me.CheckedListBox1.SetItemChecked(Me.CheckedListBox1.SelectedIndex - 1, btmChecked)
            Me.CheckedListBox1.SetItemChecked(Me.CheckedListBox1.SelectedIndex, topChecked)

            ' Moving the selection raises SelectedIndexChanged, which copies the moved row's check
            ' mark into its IsActive.
            Me.CheckedListBox1.SelectedIndex = Me.CheckedListBox1.SelectedIndex - 1
        End If
    End Sub

    ''' <summary>
    ''' Mirrors upBtn_Click, except that objTopArea is the row below the selection, so the selected
    ''' row moves down one place.
    ''' </summary>
    Private Sub downBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles downBtn.Click
        If Me.CheckedListBox1.SelectedIndex >= 0 AndAlso Me.CheckedListBox1.SelectedIndex < Me.CheckedListBox1.Items.Count - 1 Then
            Dim objTopArea As SceneryArea = Me.CheckedListBox1.Items(Me.CheckedListBox1.SelectedIndex + 1)
            Dim topPriority As Integer = objTopArea.Priority
            Dim topChecked As Boolean = Me.CheckedListBox1.GetItemChecked(Me.CheckedListBox1.SelectedIndex + 1)
            Dim objBtmArea As SceneryArea = Me.CheckedListBox1.Items(Me.CheckedListBox1.SelectedIndex)
            Dim btmChecked As Boolean = Me.CheckedListBox1.GetItemChecked(Me.CheckedListBox1.SelectedIndex)
            objTopArea.Priority = objBtmArea.Priority
            objBtmArea.Priority = topPriority

            Me.CheckedListBox1.Items(Me.CheckedListBox1.SelectedIndex + 1) = Me.CheckedListBox1.Items(Me.CheckedListBox1.SelectedIndex)
            Me.CheckedListBox1.Items(Me.CheckedListBox1.SelectedIndex) = objTopArea
            Me.CheckedListBox1.SetItemChecked(Me.CheckedListBox1.SelectedIndex + 1, btmChecked)
            Me.CheckedListBox1.SetItemChecked(Me.CheckedListBox1.SelectedIndex, topChecked)

            Me.CheckedListBox1.SelectedIndex = Me.CheckedListBox1.SelectedIndex + 1
        End If
    End Sub
End Class
