Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents alt As System.Windows.Forms.TextBox
    Friend WithEvents pitch As System.Windows.Forms.TextBox
    Friend WithEvents bank As System.Windows.Forms.TextBox
    Friend WithEvents heading As System.Windows.Forms.TextBox
    Friend WithEvents previewBox As System.Windows.Forms.PictureBox
    Friend WithEvents GenerateButton As System.Windows.Forms.Button
    Friend WithEvents NumPlacedLabel As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents categoriesCombo As System.Windows.Forms.ComboBox
    Friend WithEvents placedList As System.Windows.Forms.ListBox
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents ModButton As System.Windows.Forms.Button
    Friend WithEvents DelButton As System.Windows.Forms.Button
    Friend WithEvents scaleText As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LODCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GetFSPosButton As System.Windows.Forms.Button
    Friend WithEvents getAltitudeCheck As System.Windows.Forms.CheckBox
    Friend WithEvents getHeadingCheck As System.Windows.Forms.CheckBox
    Friend WithEvents switchToFSCheck As System.Windows.Forms.CheckBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents SaveBGLFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents altMode As System.Windows.Forms.ComboBox
    Friend WithEvents latitude As System.Windows.Forms.TextBox
    Friend WithEvents longitude As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.Label9 = New System.Windows.Forms.Label
        Me.GenerateButton = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.altMode = New System.Windows.Forms.ComboBox
        Me.getHeadingCheck = New System.Windows.Forms.CheckBox
        Me.getAltitudeCheck = New System.Windows.Forms.CheckBox
        Me.scaleText = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.categoriesCombo = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GetFSPosButton = New System.Windows.Forms.Button
        Me.previewBox = New System.Windows.Forms.PictureBox
        Me.heading = New System.Windows.Forms.TextBox
        Me.bank = New System.Windows.Forms.TextBox
        Me.pitch = New System.Windows.Forms.TextBox
        Me.alt = New System.Windows.Forms.TextBox
        Me.longitude = New System.Windows.Forms.TextBox
        Me.latitude = New System.Windows.Forms.TextBox
        Me.LODCombo = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.NumPlacedLabel = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.placedList = New System.Windows.Forms.ListBox
        Me.AddButton = New System.Windows.Forms.Button
        Me.ModButton = New System.Windows.Forms.Button
        Me.DelButton = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.switchToFSCheck = New System.Windows.Forms.CheckBox
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveBGLFileDialog2 = New System.Windows.Forms.SaveFileDialog
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(0, 368)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(400, 24)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Once done placing objects, click the ""Generate Scenery"" to write a BGL file ->"
        '
        'GenerateButton
        '
        Me.GenerateButton.Location = New System.Drawing.Point(568, 360)
        Me.GenerateButton.Name = "GenerateButton"
        Me.GenerateButton.Size = New System.Drawing.Size(176, 24)
        Me.GenerateButton.TabIndex = 21
        Me.GenerateButton.Text = "Generate Scenery"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.altMode)
        Me.GroupBox1.Controls.Add(Me.getHeadingCheck)
        Me.GroupBox1.Controls.Add(Me.getAltitudeCheck)
        Me.GroupBox1.Controls.Add(Me.scaleText)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.categoriesCombo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.GetFSPosButton)
        Me.GroupBox1.Controls.Add(Me.previewBox)
        Me.GroupBox1.Controls.Add(Me.heading)
        Me.GroupBox1.Controls.Add(Me.bank)
        Me.GroupBox1.Controls.Add(Me.pitch)
        Me.GroupBox1.Controls.Add(Me.alt)
        Me.GroupBox1.Controls.Add(Me.longitude)
        Me.GroupBox1.Controls.Add(Me.latitude)
        Me.GroupBox1.Controls.Add(Me.LODCombo)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(200, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(560, 280)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Object Parameters"
        '
        'altMode
        '
        Me.altMode.Items.AddRange(New Object() {"AGL", "MSL"})
        Me.altMode.Location = New System.Drawing.Point(120, 184)
        Me.altMode.Name = "altMode"
        Me.altMode.Size = New System.Drawing.Size(48, 21)
        Me.altMode.TabIndex = 65
        Me.altMode.Text = "AGL"
        '
        'getHeadingCheck
        '
        Me.getHeadingCheck.Checked = True
        Me.getHeadingCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.getHeadingCheck.Location = New System.Drawing.Point(200, 176)
        Me.getHeadingCheck.Name = "getHeadingCheck"
        Me.getHeadingCheck.Size = New System.Drawing.Size(136, 16)
        Me.getHeadingCheck.TabIndex = 64
        Me.getHeadingCheck.Text = "Get Heading From FS"
        '
        'getAltitudeCheck
        '
        Me.getAltitudeCheck.Location = New System.Drawing.Point(200, 152)
        Me.getAltitudeCheck.Name = "getAltitudeCheck"
        Me.getAltitudeCheck.Size = New System.Drawing.Size(136, 16)
        Me.getAltitudeCheck.TabIndex = 63
        Me.getAltitudeCheck.Text = "Get Altitude From FS"
        '
        'scaleText
        '
        Me.scaleText.Location = New System.Drawing.Point(56, 88)
        Me.scaleText.Name = "scaleText"
        Me.scaleText.Size = New System.Drawing.Size(24, 20)
        Me.scaleText.TabIndex = 60
        Me.scaleText.Text = "1.0"
        Me.ToolTip1.SetToolTip(Me.scaleText, "Object scale (1.0 is normal, 0.5 is 50%, etc.)")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 88)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 16)
        Me.Label13.TabIndex = 59
        Me.Label13.Text = "Scale:"
        '
        'categoriesCombo
        '
        Me.categoriesCombo.Location = New System.Drawing.Point(64, 24)
        Me.categoriesCombo.Name = "categoriesCombo"
        Me.categoriesCombo.Size = New System.Drawing.Size(192, 21)
        Me.categoriesCombo.TabIndex = 57
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "Category:"
        '
        'GetFSPosButton
        '
        Me.GetFSPosButton.Location = New System.Drawing.Point(200, 120)
        Me.GetFSPosButton.Name = "GetFSPosButton"
        Me.GetFSPosButton.Size = New System.Drawing.Size(120, 24)
        Me.GetFSPosButton.TabIndex = 55
        Me.GetFSPosButton.Text = "Sync FS Position"
        Me.ToolTip1.SetToolTip(Me.GetFSPosButton, "Click this button to get the current position and heading of your airplane in Fli" & _
                "ght Simulator")
        '
        'previewBox
        '
        Me.previewBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.previewBox.Location = New System.Drawing.Point(352, 56)
        Me.previewBox.Name = "previewBox"
        Me.previewBox.Size = New System.Drawing.Size(200, 200)
        Me.previewBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.previewBox.TabIndex = 54
        Me.previewBox.TabStop = False
        '
        'heading
        '
        Me.heading.Location = New System.Drawing.Point(272, 216)
        Me.heading.Name = "heading"
        Me.heading.Size = New System.Drawing.Size(48, 20)
        Me.heading.TabIndex = 53
        Me.heading.Text = "0"
        '
        'bank
        '
        Me.bank.Location = New System.Drawing.Point(152, 216)
        Me.bank.Name = "bank"
        Me.bank.Size = New System.Drawing.Size(48, 20)
        Me.bank.TabIndex = 52
        Me.bank.Text = "0"
        '
        'pitch
        '
        Me.pitch.Location = New System.Drawing.Point(48, 216)
        Me.pitch.Name = "pitch"
        Me.pitch.Size = New System.Drawing.Size(48, 20)
        Me.pitch.TabIndex = 51
        Me.pitch.Text = "0"
        '
        'alt
        '
        Me.alt.Location = New System.Drawing.Point(64, 184)
        Me.alt.Name = "alt"
        Me.alt.Size = New System.Drawing.Size(48, 20)
        Me.alt.TabIndex = 50
        Me.alt.Text = "0"
        Me.ToolTip1.SetToolTip(Me.alt, "Altitude. May be suffixed with M or F to designate meters or feet. Default is met" & _
                "ers.")
        '
        'longitude
        '
        Me.longitude.Location = New System.Drawing.Point(64, 152)
        Me.longitude.Name = "longitude"
        Me.longitude.Size = New System.Drawing.Size(128, 20)
        Me.longitude.TabIndex = 48
        Me.longitude.Text = "34"
        Me.ToolTip1.SetToolTip(Me.longitude, "You may prefix the number with E or W or use negative numbers for longitude west " & _
                "of Greenwhich")
        '
        'latitude
        '
        Me.latitude.Location = New System.Drawing.Point(64, 120)
        Me.latitude.Name = "latitude"
        Me.latitude.Size = New System.Drawing.Size(128, 20)
        Me.latitude.TabIndex = 46
        Me.latitude.Text = "31"
        Me.ToolTip1.SetToolTip(Me.latitude, "You can prefix the number with S or N, or use negative numbers for latitude south" & _
                " of the equator")
        '
        'LODCombo
        '
        Me.LODCombo.Items.AddRange(New Object() {"VERY_SPARSE", "SPARSE", "NORMAL", "DENSE", "VERY_DENSE"})
        Me.LODCombo.Location = New System.Drawing.Point(96, 248)
        Me.LODCombo.Name = "LODCombo"
        Me.LODCombo.Size = New System.Drawing.Size(120, 21)
        Me.LODCombo.TabIndex = 44
        Me.LODCombo.Text = "NORMAL"
        Me.ToolTip1.SetToolTip(Me.LODCombo, "Select the level of details for which this object will appear in the simulator")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 248)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 16)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = "Level Of Detail:"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(96, 56)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(208, 21)
        Me.ComboBox1.TabIndex = 32
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(216, 216)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 16)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Heading:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(112, 216)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 16)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Bank:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 216)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Pitch:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Altitude:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Longitude:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Latitude:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 16)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Object to Place:"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(536, 24)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Select an object from the combo box, specify location, heading, etc. and click ""Ad" & _
            "d"" to add it to the list of objects to be placed"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(136, 16)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "Number of placed objects:"
        '
        'NumPlacedLabel
        '
        Me.NumPlacedLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumPlacedLabel.Location = New System.Drawing.Point(160, 64)
        Me.NumPlacedLabel.Name = "NumPlacedLabel"
        Me.NumPlacedLabel.Size = New System.Drawing.Size(24, 16)
        Me.NumPlacedLabel.TabIndex = 26
        Me.NumPlacedLabel.Text = "0"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "xml"
        Me.SaveFileDialog1.Filter = "XML Files|*.xml|All Files|*.*"
        Me.SaveFileDialog1.RestoreDirectory = True
        Me.SaveFileDialog1.Title = "Save Placement XML File"
        '
        'placedList
        '
        Me.placedList.Location = New System.Drawing.Point(8, 88)
        Me.placedList.Name = "placedList"
        Me.placedList.Size = New System.Drawing.Size(176, 212)
        Me.placedList.TabIndex = 27
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(8, 304)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(40, 24)
        Me.AddButton.TabIndex = 28
        Me.AddButton.Text = "Add"
        '
        'ModButton
        '
        Me.ModButton.Location = New System.Drawing.Point(72, 304)
        Me.ModButton.Name = "ModButton"
        Me.ModButton.Size = New System.Drawing.Size(48, 24)
        Me.ModButton.TabIndex = 29
        Me.ModButton.Text = "Mod"
        '
        'DelButton
        '
        Me.DelButton.Location = New System.Drawing.Point(144, 304)
        Me.DelButton.Name = "DelButton"
        Me.DelButton.Size = New System.Drawing.Size(40, 24)
        Me.DelButton.TabIndex = 30
        Me.DelButton.Text = "Del"
        '
        'switchToFSCheck
        '
        Me.switchToFSCheck.Location = New System.Drawing.Point(8, 336)
        Me.switchToFSCheck.Name = "switchToFSCheck"
        Me.switchToFSCheck.Size = New System.Drawing.Size(176, 16)
        Me.switchToFSCheck.TabIndex = 31
        Me.switchToFSCheck.Text = "Switch To Flight Sim"
        Me.ToolTip1.SetToolTip(Me.switchToFSCheck, "Check this box to cause application focus switch to flight simulator when running" & _
                " on the same computer as FS")
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem13, Me.MenuItem2})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem11, Me.MenuItem10, Me.MenuItem8, Me.MenuItem9, Me.MenuItem6})
        Me.MenuItem1.Text = "File"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        Me.MenuItem3.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.MenuItem3.Text = "New"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.MenuItem4.Text = "Open"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 2
        Me.MenuItem5.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuItem5.Text = "Save"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 3
        Me.MenuItem11.Text = "Save As..."
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 4
        Me.MenuItem10.Text = "-"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 5
        Me.MenuItem8.Shortcut = System.Windows.Forms.Shortcut.CtrlG
        Me.MenuItem8.Text = "Generate Scenery"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 6
        Me.MenuItem9.Text = "-"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 7
        Me.MenuItem6.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
        Me.MenuItem6.Text = "Quit"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 1
        Me.MenuItem13.Text = "Scenery Library..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem7})
        Me.MenuItem2.Text = "Help"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 0
        Me.MenuItem7.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.MenuItem7.Text = "About Object Placer"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "xml"
        Me.OpenFileDialog1.Filter = "XML Files|*.xml|All Files|*.*"
        '
        'SaveBGLFileDialog2
        '
        Me.SaveBGLFileDialog2.DefaultExt = "bgl"
        Me.SaveBGLFileDialog2.Filter = "BGL Files|*.bgl|All Files|*.*"
        '
        'Label14
        '
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label14.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label14.Location = New System.Drawing.Point(648, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(112, 56)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "Zalrolia"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label16.Location = New System.Drawing.Point(656, 32)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 16)
        Me.Label16.TabIndex = 33
        Me.Label16.Text = "ObjectPlacer"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 330
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(768, 395)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.switchToFSCheck)
        Me.Controls.Add(Me.DelButton)
        Me.Controls.Add(Me.ModButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.placedList)
        Me.Controls.Add(Me.NumPlacedLabel)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GenerateButton)
        Me.Controls.Add(Me.Label9)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Object Placer"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
