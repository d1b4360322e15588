''' <summary>
''' A scenery placement editor. It loads a library of placeable objects from ObjLib.xml and any
''' add*.xml files, lets the user build an ordered list of placements, saves that list as FSData
''' XML, and can run BGLComp.exe to compile the XML into a BGL file. Position and heading can be
''' pulled from a running flight simulator through FSUIPC, once per Timer1 tick while syncing is on.
''' Library entries record their category as the position of that category in the merged library,
''' and categoriesCombo is filled in the same order, so the two stay aligned. The dirty and saved
''' flags and SaveFileDialog1.FileName together hold the document state that DoNew, DoSave, DoOpen
''' and OpenSceneryXML read and update.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Here is what a BGL file composed of XML looks like:
    '<?xml version="1.0" encoding="ISO-8859-1"?>
    '<FSData version="9.0" xmlns:xsi='http://www.w3.org/2001/XMLSchema-instance'
    ' xsi:noNamespaceSchemaLocation="bglcomp.xsd">
    '<SceneryObject lat="47.660300" lon="-122.288300" alt="100.0" altitudeIsAgl="FALSE"
    'imageComplexity="VERY_SPARSE" pitch="0.0" bank="0.0" heading="0.0">
    '   <LibraryObject name="BA288C49-39C6-11D4-BA11-0020AF9FB0C5" scale="4.227600"/>
    '</SceneryObject>
    '</FSData>

    Private vPlacedObjectLib(0 To 50000) As PlacedObject
    ''' <summary>
    ''' Count of filled slots at the front of vPlacedObjectLib; every loop over the library stops at
    ''' this count, not at the array bound.
    ''' </summary>
    Private numOfLibObjects
    Private fsInterface As FSUIPC
    ''' <summary>
    ''' Set on load and cleared by RunBGLComp, so the longer "BGLComp not found" message appears
    ''' once per run and later runs get the short one.
    ''' </summary>
    Private firstTimeWarning As Boolean
    Private docName As String
    Private docPath As String
    ''' <summary>
    ''' True when the placement list has changes not yet written; the add, modify and delete
    ''' handlers set it, and DoSave and DoNew clear it.
    ''' </summary>
    Private dirty As Boolean
    ''' <summary>
    ''' True once SaveFileDialog1.FileName holds a target path; when it is False, DoSave asks for a
    ''' path first.
    ''' </summary>
    Private saved As Boolean
    ''' <summary>
    ''' Mirrors Timer1.Enabled through SetSyncFSState and decides what the sync button does next.
    ''' </summary>
    Private syncedToFS As Boolean

    Private sceneryLibForm As SceneryLibraryForm

    ''' <summary>
    ''' Windows Forms needs the single-threaded apartment on the UI thread, which is why the
    ''' attribute is there.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' Runs on every activation, not only the first, and probes FSUIPC by opening and closing the
    ''' connection to decide whether the FS controls are enabled.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Dim dwResult As Int32
        Dim bSuccess As Boolean

        ' Initialize the FSUIPC interface if not already done
        ' This will try to listen to whatever FS is running at
        ' startup of this application only. We will not
        ' respond in case FS starts or stops running after
        ' this application is launched
        If IsNothing(fsInterface) Then
            ' The interface object is created and initialized once; later activations reuse it.
            fsInterface = New FSUIPC
            fsInterface.FSUIPC_Initialization()
        End If

        ' A failed open disables the sync button and the switch option and unchecks it, so
        ' AddButton_Click never tries to bring FS forward.
        bSuccess = fsInterface.FSUIPC_Open(0, dwResult)

        If Not bSuccess Then
            GetFSPosButton.Enabled = False
            switchToFSCheck.Checked = False
            switchToFSCheck.Enabled = False
            Return
        Else
            ' Successfully opened communication with FS. Enable some stuff
            GetFSPosButton.Enabled = True
            ' Enable this only if FS is not wideFS
            If Not fsInterface.m_isWideFS Then
                ' The switch option is enabled only when the connection is not WideFS.
                switchToFSCheck.Enabled = True
            End If
            ' The connection is closed straight away; GetFSPos and AddButton_Click each open their
            ' own connection when they need one.
            Call fsInterface.FSUIPC_Close()
        End If

    End Sub

    ''' <summary>
    ''' Builds one merged library document: ObjLib.xml is loaded first and each add*.xml file is
    ''' merged into it in the order GetFiles returns them. That order sets the category order, and
    ''' so the category numbers given out in frmMain_Load.
    ''' </summary>
    Private Function LoadObjectsLibraryFromXML() As Xml.XmlDocument
        'All xml files that are in the startup path and begin with "add" are auto loaded in addition
        'to ObjLib.xml.  So to add an xml file containing additional object just take the ObjLib.xml
        'file as an example and reproduce the same logic but change category and add objects.  Name the
        'XML file something that begins with "add".  When the object placer application is restarted it
        'will load all those additional objects.  Categories need not be repeated.
        Dim objLibDOM As New Xml.XmlDocument
        ' With no resolver, the loader does not fetch external resources the XML refers to.
        objLibDOM.XmlResolver = Nothing
        objLibDOM.Load(Application.StartupPath & "\ObjLib.xml")

        Dim addFileName As String
        Dim addFilesArray As String() = IO.Directory.GetFiles(Application.StartupPath, "add*.xml")
        For Each addFileName In addFilesArray
            Dim addDOM As New Xml.XmlDocument
            addDOM.XmlResolver = Nothing
            addDOM.Load(addFileName)
            ' Each additional document is merged and then dropped; only objLibDOM is returned.
            MergeObjLib(objLibDOM, addDOM)
            addDOM = Nothing
        Next

        Return objLibDOM

    End Function

    ''' <summary>
    ''' Merges categories by their name attribute. For example, if main has "Buildings" and the add
    ''' file has "Buildings" and "Trees", the objects of the added "Buildings" are appended to the
    ''' existing category and "Trees" is appended whole as a new last category. Objects already
    ''' present are not checked for, so a repeated object appears twice.
    ''' </summary>
    Private Sub MergeObjLib(ByVal mainDOM As Xml.XmlDocument, ByVal addDOM As Xml.XmlDocument)
        Dim addCatNode As Xml.XmlNode
        Dim addCatNodeName As String
        Dim addCatNodeChild As Xml.XmlNode

        For Each addCatNode In addDOM.DocumentElement.ChildNodes
            addCatNodeName = addCatNode.Attributes("name").InnerText
            Dim existingCatNode As Xml.XmlNode = Nothing
            ' Only category elements that have a name attribute, directly under an objectsLibrary
            ' root, are compared.
            For Each mainCatNode As Xml.XmlNode In mainDOM.DocumentElement.SelectNodes("/objectsLibrary/category[@name]")
                If mainCatNode.Attributes("name").Value = addCatNodeName Then
                    existingCatNode = mainCatNode
                    Exit For
                End If
            Next
            ' ImportNode is needed in both branches because nodes from addDOM belong to a
            ' different document and cannot be appended to mainDOM directly.
            If IsNothing(existingCatNode) Then
                mainDOM.DocumentElement.AppendChild(mainDOM.ImportNode(addCatNode, True))
            Else
                ' Every child of the added category is copied, in order, to the end of the
                ' existing one.
                For Each addCatNodeChild In addCatNode.ChildNodes
                    existingCatNode.AppendChild(mainDOM.ImportNode(addCatNodeChild, True))
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Resets the document first, then fills the library array and categoriesCombo from the merged
    ''' library.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        firstTimeWarning = True

        ' DoNew sets the window title and clears the list before the library is read.
        DoNew()

        Dim newNodeValue As String
        Dim catNodes As Xml.XmlNodeList
        Dim catNode As Xml.XmlNode, styleNode As Xml.XmlNode
        Dim c As Long, i As Long

        Dim objLibDOM As Xml.XmlDocument
        objLibDOM = LoadObjectsLibraryFromXML()

        ' Keep a running total of the number of objects in the XML
        numOfLibObjects = 0

        ' Iterate through the objects library tree and fill object placements
        catNodes = objLibDOM.DocumentElement.ChildNodes

        ' The loop counter c becomes each object's Category, and categoriesCombo gets the names in
        ' the same order, so index c in the combo means category c.
        For c = 0 To catNodes.Count - 1
            catNode = objLibDOM.DocumentElement.ChildNodes(CInt(c))
            newNodeValue = catNode.Attributes("name").InnerText
            categoriesCombo.Items.Add(newNodeValue)

            Dim styleNodes As Xml.XmlNodeList = catNode.ChildNodes

            For i = 0 To styleNodes.Count - 1
                ' Once 50000 objects are stored, the rest of the current category is skipped and
                ' the message is shown.
                If numOfLibObjects >= 50000 Then
                    MessageBox.Show("Total number of library objects exceeds the software limits", "PlaceObjects Error")
                    Exit For
                End If
                styleNode = catNode.ChildNodes(CInt(i))
                vPlacedObjectLib(numOfLibObjects) = New PlacedObject
                ' Each style node must carry name, guid and image attributes; those three are all
                ' the library keeps per object.
                vPlacedObjectLib(numOfLibObjects).Category = CInt(c)
                vPlacedObjectLib(numOfLibObjects).Name = styleNode.Attributes("name").InnerText
                vPlacedObjectLib(numOfLibObjects).GUID = styleNode.Attributes("guid").InnerText
                vPlacedObjectLib(numOfLibObjects).ImageFile = styleNode.Attributes("image").InnerText

                numOfLibObjects = numOfLibObjects + 1
            Next
        Next

        ' Selecting the first category raises categoriesCombo_SelectedIndexChanged, which fills
        ' ComboBox1 and, through it, the preview image.
        categoriesCombo.SelectedIndex = 0

        syncedToFS = False

    End Sub

    Protected Function GetEmbeddedResourceStream(ByVal ResourceName As String) As System.IO.Stream

        Return Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(ResourceName)

    End Function

    Protected Function GetEmbeddedResourceNames() As String()

        Return Reflection.Assembly.GetExecutingAssembly().GetManifestResourceNames

    End Function

    ''' <summary>
    ''' Shows the names of all resources embedded in the running assembly, one per line.
    ''' </summary>
    Protected Sub ShowResourceNames()

        Dim s As String

        Dim ResourceNames As String() = GetEmbeddedResourceNames()

        ' The upper bound is only the builder's starting capacity; it does not limit the length of
        ' the text.
        Dim sb As New System.Text.StringBuilder(ResourceNames.GetUpperBound(0))

        For Each s In ResourceNames

            sb.AppendFormat("{0}{1}", s, vbCrLf)

        Next

        MessageBox.Show(Me, sb.ToString())

    End Sub


    ''' <summary>
    ''' Shows the preview image for the chosen library object, loaded from the img folder under the
    ''' application folder.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim imgpath As String
        Dim bmp As Bitmap

        Dim myPlacedObject As PlacedObject = CType(ComboBox1.SelectedItem, ObjectPlacer.PlacedObject)

        imgpath = Application.StartupPath & "\img\" & myPlacedObject.ImageFile
        ' Backslashes are changed to the platform's directory separator before the bitmap is
        ' opened.
        bmp = New Bitmap(imgpath.Replace("\"c, IO.Path.DirectorySeparatorChar))
        previewBox.Image = bmp
    End Sub

    ''' <summary>
    ''' Saves first when there are unsaved edits, then compiles the saved XML next to itself.
    ''' </summary>
    Private Sub GenerateSceneryBGL()
        Dim bglPath As String

        ' DoSave may show a dialog; if the user cancels it, saved stays False and the next check
        ' returns.
        If dirty Then
            DoSave()
        End If
        ' When saved is already True and nothing changed, the current SaveFileDialog1.FileName is
        ' compiled as it stands.
        If Not saved Then
            Return
        End If

        Dim len As Integer = SaveFileDialog1.FileName.Length
        ' The last three characters of the XML path are replaced, e.g. "C:\scn\park.xml" becomes
        ' "C:\scn\park.BGL"; RunBGLComp uses this path to check the result.
        bglPath = SaveFileDialog1.FileName.Substring(0, len - 3) & "BGL"

        Call RunBGLComp(SaveFileDialog1.FileName, bglPath)

    End Sub

    Private Sub GenerateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateButton.Click
        GenerateSceneryBGL()
    End Sub

    ''' <summary>
    ''' Runs BGLComp.exe from the application folder on the XML file, waits for it, and reports
    ''' success by whether the expected BGL path exists afterwards.
    ''' </summary>
    Private Sub RunBGLComp(ByVal inFilePath As String, ByVal inBGLFile As String)
        Dim bglComp As String
        Dim arguments As String
        Dim compProcess As Diagnostics.Process

        ' Determine if the bglComp exists if not write a warning message
        Dim bglFilesArray As String() = IO.Directory.GetFiles(Application.StartupPath, "BGLComp.exe")
        ' When BGLComp.exe is absent, the XML is already written, so the user is only told where
        ' it is.
        If bglFilesArray.Length < 1 Then
            If firstTimeWarning Then
                firstTimeWarning = False
                MessageBox.Show("BGLComp not found in application folder, you will need to create BGL manualy. XML created: " & inFilePath, "PlaceObjects")
            Else
                MessageBox.Show("XML file created: " & inFilePath, "PlaceObjects")
            End If
            Return
        End If

        ' Start the child process
        bglComp = Application.StartupPath & "\BGLComp.exe"
        ' The path is wrapped in double quotes so that a path with spaces reaches the compiler as
        ' one argument.
        arguments = Chr(34) & inFilePath & Chr(34)
        compProcess = Diagnostics.Process.Start(bglComp, arguments)

        ' WaitForExit blocks the UI thread until the compiler ends, so the existence check below
        ' sees its output.
        compProcess.WaitForExit()

        If IO.File.Exists(inBGLFile) Then
            MessageBox.Show("BGL file created: " & inBGLFile, "PlaceObjects")
        Else
            MessageBox.Show("XML file created: " & inFilePath & " but BGLComp failed creating BGL file", "PlaceObjects")
        End If

    End Sub

    ''' <summary>
    ''' Writes every entry of placedList, in list order, as one SceneryObject with a LibraryObject
    ''' child, overwriting the file. OpenSceneryXML reads back the same attributes.
    ''' </summary>
    Private Sub GenerateSceneryXML(ByVal inFilePath As String)
        Dim i As Long
        Dim writer As IO.StreamWriter
        Dim p As ObjPlacement

        ' The False argument makes the writer replace any existing file instead of appending to
        ' it.
        writer = New IO.StreamWriter(inFilePath, False, System.Text.Encoding.ASCII)

        writer.WriteLine("<?xml version=""1.0"" encoding=""ISO-8859-1""?>")
        writer.WriteLine("<FSData version=""9.0"" xmlns:xsi='http://www.w3.org/2001/XMLSchema-instance' xsi:noNamespaceSchemaLocation=""bglcomp.xsd"">")
        writer.WriteLine()

        writer.WriteLine("<!-- Object Placer... -->")
        writer.WriteLine()

        ' Field values are written as the text the user typed, with no number formatting or
        ' checks.
        For i = 0 To placedList.Items.Count - 1

            p = CType(placedList.Items(CInt(i)), ObjectPlacer.ObjPlacement)

            writer.WriteLine("<!-- " & p.ObjRef.Name & " -->")
            writer.WriteLine()

            writer.Write("<SceneryObject lat=""" & p.Lat & """ lon=""")
            writer.Write(p.Lon & """ alt=""" & p.Altitude & """ pitch=""")
            writer.Write(p.Pitch & """ bank=""" & p.Bank & """ heading=""")
            writer.Write(p.Heading & """ altitudeIsAgl=""")
            If p.IsAGL Then
                writer.Write("TRUE")
            Else
                writer.Write("FALSE")
            End If
            writer.Write(""" imageComplexity=""")
            ' The LOD text from LODCombo goes out as the imageComplexity attribute.
            writer.Write(p.LOD)
            writer.WriteLine(""">")

            writer.Write("   <LibraryObject name=""")
            writer.Write(p.ObjRef.GUID)
            ' The library object's GUID is the name attribute, which is the key OpenSceneryXML
            ' later matches against the library.
            writer.WriteLine("""" & " scale=""" & p.Scale & """/>")
            writer.WriteLine("</SceneryObject>")
            writer.WriteLine()
        Next
        writer.WriteLine("</FSData>")

        writer.Close()

    End Sub

    ''' <summary>
    ''' Builds a placement from the edit fields and the selected library object, and inserts it just
    ''' after the current selection.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim n As Integer
        Dim p As New ObjPlacement

        p.Lat = latitude.Text
        p.Lon = longitude.Text
        p.Altitude = alt.Text
        p.Bank = bank.Text
        p.Pitch = pitch.Text
        p.Heading = heading.Text
        p.Scale = scaleText.Text
        p.LOD = LODCombo.Text
        p.ObjRef = CType(ComboBox1.SelectedItem, ObjectPlacer.PlacedObject)
        ' The second = is a comparison: altitude mode index 0 means AGL, any other index means not
        ' AGL.
        p.IsAGL = altMode.SelectedIndex = 0

        ' With no selection (-1) n becomes 0, so the item goes at the top; with item 2 selected it
        ' goes in at 3.
        n = placedList.SelectedIndex + 1
        If n < 0 Then n = 0
        placedList.Items.Insert(n, p)
        placedList.SelectedIndex = n

        NumPlacedLabel.Text = CStr(placedList.Items.Count)
        dirty = True

        ' If requested, bring Flight Simulator to the front
        If (switchToFSCheck.Checked) Then
            Dim n2 As Integer
            ' A separate connection is opened only to get the FS process id for AppActivate, and
            ' is closed again.
            If (fsInterface.FSUIPC_Open(0, n2)) Then
                ' Activate the FS window to make it come  on top
                AppActivate(fsInterface.m_fsProcessID)
                fsInterface.FSUIPC_Close()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Removes the selected placement and moves the selection to a valid neighbour.
    ''' </summary>
    Private Sub DelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelButton.Click
        Dim n As Integer
        n = placedList.SelectedIndex
        If n < 0 Then
            MessageBox.Show("No Item is selected", "PlaceObjects Error")
            Return
        End If

        placedList.Items.RemoveAt(n)
        ' In case we deleted the last item, set the selection to the last
        ' item in the list. This to assure something is always selected unless
        ' the list is empty.
        If n > placedList.Items.Count - 1 Then
            n = placedList.Items.Count - 1
        End If
        ' On an emptied list n is -1, which clears the selection; placedList_SelectedIndexChanged
        ' then returns early and leaves the fields as they were.
        placedList.SelectedIndex = n
        NumPlacedLabel.Text = CStr(placedList.Items.Count)

        dirty = True
    End Sub

    ''' <summary>
    ''' Rebuilds the selected placement from the edit fields, the same way AddButton_Click does.
    ''' </summary>
    Private Sub ModButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModButton.Click
        Dim n As Integer
        Dim p As ObjPlacement = New ObjPlacement

        n = placedList.SelectedIndex
        If n < 0 Then
            MessageBox.Show("No Item is selected", "PlaceObjects Error")
            Return
        End If
        p.Lat = latitude.Text
        p.Lon = longitude.Text
        p.Altitude = alt.Text
        p.Bank = bank.Text
        p.Pitch = pitch.Text
        p.Heading = heading.Text
        p.Scale = scaleText.Text
        p.LOD = LODCombo.Text
        p.ObjRef = CType(ComboBox1.SelectedItem, ObjectPlacer.PlacedObject)
        p.IsAGL = altMode.SelectedIndex = 0

        ' The new object replaces the old one at the same index, so the list order and selection
        ' stay where they were.
        placedList.Items.RemoveAt(n)
        placedList.Items.Insert(n, p)
        placedList.SelectedIndex = n
        dirty = True
    End Sub

    ''' <summary>
    ''' Copies the selected placement back into the edit fields and the object selectors.
    ''' </summary>
    Private Sub placedList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles placedList.SelectedIndexChanged
        Dim n As Integer

        If placedList.SelectedIndex = -1 Then Return

        Dim p As ObjPlacement = CType(placedList.Items(placedList.SelectedIndex), ObjectPlacer.ObjPlacement)
        latitude.Text = p.Lat
        longitude.Text = p.Lon
        alt.Text = p.Altitude
        bank.Text = p.Bank
        pitch.Text = p.Pitch
        heading.Text = p.Heading
        scaleText.Text = p.Scale
        LODCombo.Text = p.LOD

        ' ObjRef.Category is the category position given out in frmMain_Load, and it matches
        ' categoriesCombo's item index.
        n = p.ObjRef.Category
        ' Changing the category first raises categoriesCombo_SelectedIndexChanged, which refills
        ' ComboBox1 with that category's objects; the IndexOf below needs that refill to find
        ' ObjRef.
        categoriesCombo.SelectedIndex = n
        ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(p.ObjRef)
        If p.IsAGL Then
            altMode.SelectedIndex = 0
        Else
            altMode.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with every library object whose Category equals the chosen index, in library
    ''' order.
    ''' </summary>
    Private Sub categoriesCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles categoriesCombo.SelectedIndexChanged
        Dim i As Integer, c As Integer
        c = categoriesCombo.SelectedIndex
        ComboBox1.Items.Clear()
        For i = 0 To CInt(numOfLibObjects - 1)
            If vPlacedObjectLib(i).Category = c Then
                ComboBox1.Items.Add(vPlacedObjectLib(i))
            End If
        Next
        ' Selecting the first object raises ComboBox1_SelectedIndexChanged, which updates the
        ' preview.
        ComboBox1.SelectedIndex = 0

    End Sub


    ''' <summary>
    ''' Reads ground altitude, position and heading from FS through FSUIPC and writes them into the
    ''' edit fields, the heading and altitude only when their check boxes are ticked.
    ''' </summary>
    Private Sub GetFSPos()
        Dim n As Integer

        ' To format a number to a string to display
        Dim formatProvider As Globalization.NumberFormatInfo = Globalization.NumberFormatInfo.InvariantInfo

        Dim altLoToken As Integer, altHiToken As Integer, groundAltToken As Integer, headingToken As Integer
        Dim latHiToken As Integer, latLoToken As Integer, lonHiToken As Integer, lonLoToken As Integer
        Dim hiValue As Integer, loValue As Integer
        Dim altFt As Double
        Dim groundAlt As Integer

        ' Open connection to FS using FSUIPC
        If (fsInterface.FSUIPC_Open(0, n) = False) Then
            ' Failed, return immediately
            ' disconnect from FS at the first sign of problem reading FS memory or obtaining it's data
            SetSyncFSState(False)
            ' A failed open stops syncing and disables the FS controls, the same state
            ' frmMain_Activated leaves on failure.
            GetFSPosButton.Enabled = False
            switchToFSCheck.Checked = False
            switchToFSCheck.Enabled = False
            MessageBox.Show("Disconnected from Flight Simulator", "FS No Connection")
            Return
        End If

        ' now get the current position values from FS
        fsInterface.FSUIPC_Read(&H20, 4, groundAltToken, n)
        ' FSUIPC_Read only queues a request and returns a token; the values arrive after
        ' FSUIPC_Process, and FSUIPC_Get then fetches each one by its token.
        fsInterface.FSUIPC_Read(&H570, 4, altLoToken, n)
        fsInterface.FSUIPC_Read(&H574, 4, altHiToken, n)
        fsInterface.FSUIPC_Read(&H56C, 4, lonHiToken, n)
        fsInterface.FSUIPC_Read(&H568, 4, lonLoToken, n)
        fsInterface.FSUIPC_Read(&H564, 4, latHiToken, n)
        fsInterface.FSUIPC_Read(&H560, 4, latLoToken, n)
        fsInterface.FSUIPC_Read(&H580, 4, headingToken, n)

        ' to be able to read the values, we must do a fsuipc transfer
        If fsInterface.FSUIPC_Process(n) Then

            ' If FSUIPC_Process fails, no field is changed and the connection is still closed at
            ' the end.
            If fsInterface.FSUIPC_Get(headingToken, hiValue) Then
                ' The raw 32-bit value is scaled to degrees: 1073741824 gives 90; a negative raw
                ' value such as -1073741824 gives -90, which becomes 270 below.
                hiValue = CInt(hiValue * 360.0 / 4294967296.0)
                If hiValue < 0 Then hiValue = hiValue + 360

                'set the heading textbox
                If getHeadingCheck.Checked Then
                    heading.Text = CStr(hiValue)
                End If
            End If

            ' Get the altitude now
            If fsInterface.FSUIPC_Get(altLoToken, loValue) Then
                fsInterface.FSUIPC_Get(altHiToken, hiValue)
                fsInterface.FSUIPC_Get(groundAltToken, groundAlt)
                ' The position value has a signed whole part (hi) and a fraction of 2^32 (lo, read
                ' unsigned), and the ground value is divided by 256. Example: lo = 1073741824
                ' (0.25), hi = 150 and groundAlt = 12800 (50) give 150.25 - 50 = 100.25.
                altFt = (loValue And &HFFFFFFFFL) / 4294967296.0 + hiValue - groundAlt / 256

                If getAltitudeCheck.Checked Then
                    ' With the second mode (MSL), the ground is added back, so the box shows the
                    ' height above sea level (150.25 in the example).
                    If altMode.SelectedIndex = 1 Then
                        altFt = altFt + groundAlt / 256
                        alt.Text = altFt.ToString("F2")
                    Else
                        alt.Text = altFt.ToString("F2")
                    End If
                End If
            End If

            ' Get the longitude now. Check FSUIPC docs for how to decode it.
            If fsInterface.FSUIPC_Get(lonLoToken, loValue) Then
                fsInterface.FSUIPC_Get(lonHiToken, hiValue)
                ' The low word is used as a magnitude and takes the sign of the high word in the
                ' branch below.
                If loValue < 0 Then loValue = -loValue
                Dim lonValue As Double
                If hiValue < 0 Then
                    lonValue = hiValue - loValue / 4294967296.0
                Else
                    lonValue = hiValue + loValue / 4294967296.0
                End If
                ' The combined value is scaled so that a high word of 1073741824 gives 90 and
                ' -536870912 gives -45.
                lonValue = lonValue * 360 / 4294967296.0
                ' Values above 180 are moved into the -180..180 range.
                If lonValue > 180 Then lonValue = lonValue - 360
                ' The whole degrees are split from the fraction; a negative result is shown with
                ' W, e.g. -45.5 gives "W45" and then minutes 30.0000.
                hiValue = CInt(Fix(lonValue))
                lonValue = lonValue - hiValue
                If lonValue < 0 OrElse hiValue < 0 Then
                    lonValue = -lonValue
                    If hiValue < 0 Then hiValue = -hiValue
                    Me.longitude.Text = "W" & CStr(hiValue)
                Else
                    Me.longitude.Text = "E" & CStr(hiValue)
                End If
                ' Next convert the fraction to minutes
                lonValue = 60 * lonValue
                ' The invariant format keeps a dot as the decimal separator whatever the machine's
                ' culture.
                Dim longStr As String = lonValue.ToString("F4", formatProvider)
                Me.longitude.Text &= " " & longStr
            End If

            ' And finally get the latitude
            If fsInterface.FSUIPC_Get(latLoToken, loValue) Then
                fsInterface.FSUIPC_Get(latHiToken, hiValue)
                If loValue < 0 Then loValue = -loValue
                Dim latValue As Double
                If hiValue < 0 Then
                    latValue = hiValue - loValue / 4294967296.0
                Else
                    latValue = hiValue + loValue / 4294967296.0
                End If
                ' The combined value is scaled to degrees, so a high word of 5000875 gives 45 and
                ' the text "N45 0.0000".
                latValue = latValue * 90 / 10001750
                hiValue = CInt(Fix(latValue))
                latValue = latValue - hiValue
                ' Either a negative fraction or negative whole degrees gives the S prefix, with
                ' both parts shown as positive numbers.
                If latValue < 0 OrElse hiValue < 0 Then
                    latValue = -latValue
                    If hiValue < 0 Then hiValue = -hiValue
                    Me.latitude.Text = "S" & CStr(hiValue)
                Else
                    Me.latitude.Text = "N" & CStr(hiValue)
                End If
                ' Next convert the fraction to minutes
                latValue = 60 * latValue
                Dim latStr As String = latValue.ToString("F4", formatProvider)
                Me.latitude.Text &= " " & latStr
            End If

        End If

        'Close the connection to FS
        fsInterface.FSUIPC_Close()

    End Sub

    ''' <summary>
    ''' Keeps syncedToFS, Timer1 and the button caption in step; while the timer runs, GetFSPos runs
    ''' on each tick.
    ''' </summary>
    Private Sub SetSyncFSState(ByVal newState As Boolean)
        syncedToFS = newState
        Timer1.Enabled = newState
        If newState Then
            GetFSPosButton.Text = "Disconnect FS Pos"
        Else
            GetFSPosButton.Text = "Sync FS Position"
        End If
    End Sub

    ''' <summary>
    ''' Each click flips between syncing and not syncing.
    ''' </summary>
    Private Sub GetFSPosButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetFSPosButton.Click
        SetSyncFSState(Not syncedToFS)
    End Sub

    ''' <summary>
    ''' Empties the placement list and resets the document to "Untitled" with no save path chosen.
    ''' </summary>
    Private Sub DoNew()
        placedList.Items.Clear()
        NumPlacedLabel.Text = CStr(placedList.Items.Count)
        dirty = False
        saved = False
        docName = "Untitled"
        Me.Text = "Object Placer : " & docName
    End Sub

    ''' <summary>
    ''' Asks for a path only when none has been chosen yet, then writes the XML to
    ''' SaveFileDialog1.FileName.
    ''' </summary>
    Private Sub DoSave()

        If Not saved Then

            Dim dr As DialogResult
            ' On cancel, DoSave returns with dirty and saved unchanged, so callers can check saved
            ' to see whether anything was written.
            dr = SaveFileDialog1.ShowDialog
            If dr <> DialogResult.OK Then
                Return
            Else
                Me.Text = "Object Placer : " & SaveFileDialog1.FileName
                saved = True
            End If

        End If

        ' Save file
        GenerateSceneryXML(SaveFileDialog1.FileName)

        ' dirty is cleared only after the XML has been written.
        dirty = False
    End Sub

    ''' <summary>
    ''' Adds the placements of an FSData file to the list. An entry whose GUID is not in the library
    ''' is dropped and an error flag is set.
    ''' </summary>
    Private Sub OpenSceneryXML(ByVal fName As String)

        Dim xmlDOM As New Xml.XmlDocument
        Dim i As Integer
        Dim objErrs As Boolean = False
        Dim placementNode As Xml.XmlNode
        Dim pObj As ObjectPlacer.ObjPlacement
        Dim styleNode As Xml.XmlNode
        Dim placeName As String

        ' With no resolver, the loader does not fetch external resources the XML refers to.
        xmlDOM.XmlResolver = Nothing
        Try
            xmlDOM.Load(fName)
        Catch ex As Exception
            ' xml failed to load. Clearing saved makes the next save ask for a path rather than
            ' overwrite the file that could not be read.
            saved = False
            MessageBox.Show("Error Loading File")
            Return
        End Try

        ' Only SceneryObject children are read; comments and other elements are skipped.
        For Each placementNode In xmlDOM.DocumentElement.ChildNodes
            If placementNode.Name = "SceneryObject" Then
                ' Read and create the placement structure
                pObj = New ObjPlacement
                pObj.Lat = placementNode.Attributes("lat").InnerText
                pObj.Lon = placementNode.Attributes("lon").InnerText
                pObj.Altitude = placementNode.Attributes("alt").InnerText
                pObj.Bank = placementNode.Attributes("bank").InnerText
                pObj.Pitch = placementNode.Attributes("pitch").InnerText
                pObj.Heading = placementNode.Attributes("heading").InnerText
                pObj.LOD = placementNode.Attributes("imageComplexity").InnerText

                pObj.IsAGL = (placementNode.Attributes("altitudeIsAgl").InnerText.ToUpper = "TRUE")

                ' The first child is taken as the LibraryObject that holds the scale and the GUID.
                styleNode = placementNode.ChildNodes(0)
                pObj.Scale = styleNode.Attributes("scale").InnerText
                placeName = styleNode.Attributes("name").InnerText
                pObj.ObjRef = Nothing
                ' The whole library is searched, so if several entries share a GUID, the last one
                ' is kept.
                For i = 0 To CInt(numOfLibObjects - 1)
                    If vPlacedObjectLib(i).GUID = placeName Then
                        pObj.ObjRef = vPlacedObjectLib(i)
                    End If
                Next
                ' An unmatched placement is skipped, so a later save of this list would hold fewer
                ' objects than the file.
                If IsNothing(pObj.ObjRef) Then
                    objErrs = True
                Else
                    'Add it and update number of items
                    placedList.Items.Add(pObj)
                    NumPlacedLabel.Text = CStr(placedList.Items.Count)
                End If
            End If

        Next

        ' Marking the document dirty and unsaved makes the next save ask for a path rather than
        ' overwrite the file that still has the dropped objects.
        If objErrs Then
            dirty = True
            saved = False
            MessageBox.Show("Some placed objects do not exist in your installed library and hence were not added.", "Error")
        End If


        ' Selecting the last loaded item fills the edit fields through
        ' placedList_SelectedIndexChanged.
        If placedList.Items.Count > 0 Then placedList.SelectedIndex = placedList.Items.Count - 1

    End Sub

    ''' <summary>
    ''' Clears the current list and loads the chosen file, making it the target of later saves.
    ''' </summary>
    Private Sub DoOpen()
        Dim dr As DialogResult

        dr = OpenFileDialog1.ShowDialog

        ' do the open operation if OK is pressed
        If dr = DialogResult.OK Then
            DoNew()
            ' Copying the name to the save dialog means a plain save writes back to the opened
            ' file.
            SaveFileDialog1.FileName = OpenFileDialog1.FileName
            Me.Text = "Object Placer : " & SaveFileDialog1.FileName
            ' saved is set before loading; OpenSceneryXML clears it again if the load fails or
            ' objects are dropped.
            saved = True
            OpenSceneryXML(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim frm As New AboutForm
        frm.Show()
    End Sub

    ''' <summary>
    ''' End stops the application at once, without asking to save unsaved edits.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        End
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        DoNew()
    End Sub

    ''' <summary>
    ''' If the save dialog is cancelled, the open still goes ahead and the unsaved edits are lost.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        If dirty Then DoSave()
        DoOpen()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        If dirty Then DoSave()
    End Sub

    ''' <summary>
    ''' Clearing saved makes DoSave ask for a new path, so this works as Save As.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        saved = False
        DoSave()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        GenerateSceneryBGL()
    End Sub

    ''' <summary>
    ''' Fires only while SetSyncFSState has enabled the timer.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        GetFSPos()
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' A new library form is made and shown on each click.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        sceneryLibForm = New SceneryLibraryForm
        Call sceneryLibForm.InitForm()
        sceneryLibForm.Show()
    End Sub

End Class
