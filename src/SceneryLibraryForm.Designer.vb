Partial Class SceneryLibraryForm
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
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents upBtn As System.Windows.Forms.Button
    Friend WithEvents downBtn As System.Windows.Forms.Button
    Friend WithEvents editBtn As System.Windows.Forms.Button
    Friend WithEvents addBtn As System.Windows.Forms.Button
    Friend WithEvents delBtn As System.Windows.Forms.Button
    Friend WithEvents updateSimBtn As System.Windows.Forms.Button
    Friend WithEvents localPathLabel As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.upBtn = New System.Windows.Forms.Button
        Me.downBtn = New System.Windows.Forms.Button
        Me.editBtn = New System.Windows.Forms.Button
        Me.addBtn = New System.Windows.Forms.Button
        Me.delBtn = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.updateSimBtn = New System.Windows.Forms.Button
        Me.localPathLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.Location = New System.Drawing.Point(16, 16)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(312, 364)
        Me.CheckedListBox1.TabIndex = 0
        '
        'upBtn
        '
        Me.upBtn.Location = New System.Drawing.Point(344, 16)
        Me.upBtn.Name = "upBtn"
        Me.upBtn.Size = New System.Drawing.Size(128, 32)
        Me.upBtn.TabIndex = 1
        Me.upBtn.Text = "Move Up"
        '
        'downBtn
        '
        Me.downBtn.Location = New System.Drawing.Point(344, 56)
        Me.downBtn.Name = "downBtn"
        Me.downBtn.Size = New System.Drawing.Size(128, 32)
        Me.downBtn.TabIndex = 2
        Me.downBtn.Text = "Move Down"
        '
        'editBtn
        '
        Me.editBtn.Location = New System.Drawing.Point(344, 96)
        Me.editBtn.Name = "editBtn"
        Me.editBtn.Size = New System.Drawing.Size(128, 32)
        Me.editBtn.TabIndex = 3
        Me.editBtn.Text = "Edit Area..."
        '
        'addBtn
        '
        Me.addBtn.Location = New System.Drawing.Point(344, 136)
        Me.addBtn.Name = "addBtn"
        Me.addBtn.Size = New System.Drawing.Size(128, 32)
        Me.addBtn.TabIndex = 4
        Me.addBtn.Text = "Add Area..."
        '
        'delBtn
        '
        Me.delBtn.Location = New System.Drawing.Point(344, 176)
        Me.delBtn.Name = "delBtn"
        Me.delBtn.Size = New System.Drawing.Size(128, 32)
        Me.delBtn.TabIndex = 5
        Me.delBtn.Text = "Delete Area"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 432)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(440, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Label1"
        '
        'updateSimBtn
        '
        Me.updateSimBtn.Location = New System.Drawing.Point(344, 352)
        Me.updateSimBtn.Name = "updateSimBtn"
        Me.updateSimBtn.Size = New System.Drawing.Size(128, 32)
        Me.updateSimBtn.TabIndex = 7
        Me.updateSimBtn.Text = "Update Sim Libray"
        '
        'localPathLabel
        '
        Me.localPathLabel.Location = New System.Drawing.Point(16, 392)
        Me.localPathLabel.Name = "localPathLabel"
        Me.localPathLabel.Size = New System.Drawing.Size(448, 24)
        Me.localPathLabel.TabIndex = 8
        Me.localPathLabel.Text = "Label2"
        '
        'SceneryLibraryForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(488, 477)
        Me.Controls.Add(Me.localPathLabel)
        Me.Controls.Add(Me.updateSimBtn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.delBtn)
        Me.Controls.Add(Me.addBtn)
        Me.Controls.Add(Me.editBtn)
        Me.Controls.Add(Me.downBtn)
        Me.Controls.Add(Me.upBtn)
        Me.Controls.Add(Me.CheckedListBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SceneryLibraryForm"
        Me.Text = "Scenery Library"
        Me.ResumeLayout(False)

    End Sub

End Class
