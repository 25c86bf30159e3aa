<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmHistoryEntry
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
        InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents txChange As System.Windows.Forms.TextBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents txAuthor As System.Windows.Forms.TextBox
	Public WithEvents txDate As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHistoryEntry))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.txChange = New System.Windows.Forms.TextBox
        Me.txAuthor = New System.Windows.Forms.TextBox
        Me.txDate = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.btnAddUniverseTeam = New System.Windows.Forms.Button
        Me.btnAddPreparation = New System.Windows.Forms.Button
        Me.btnAddLDDLines = New System.Windows.Forms.Button
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(326, 221)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(113, 25)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(200, 221)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(105, 25)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txChange)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 109)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(437, 105)
        Me.Frame1.TabIndex = 4
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Description of what has changed"
        '
        'txChange
        '
        Me.txChange.AcceptsReturn = True
        Me.txChange.BackColor = System.Drawing.SystemColors.Window
        Me.txChange.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txChange.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txChange.Location = New System.Drawing.Point(8, 24)
        Me.txChange.MaxLength = 0
        Me.txChange.Multiline = True
        Me.txChange.Name = "txChange"
        Me.txChange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txChange.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txChange.Size = New System.Drawing.Size(423, 75)
        Me.txChange.TabIndex = 5
        Me.txChange.WordWrap = False
        '
        'txAuthor
        '
        Me.txAuthor.AcceptsReturn = True
        Me.txAuthor.BackColor = System.Drawing.SystemColors.Window
        Me.txAuthor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txAuthor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txAuthor.Location = New System.Drawing.Point(112, 40)
        Me.txAuthor.MaxLength = 0
        Me.txAuthor.Name = "txAuthor"
        Me.txAuthor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txAuthor.Size = New System.Drawing.Size(193, 20)
        Me.txAuthor.TabIndex = 2
        '
        'txDate
        '
        Me.txDate.AcceptsReturn = True
        Me.txDate.BackColor = System.Drawing.SystemColors.Window
        Me.txDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txDate.Location = New System.Drawing.Point(112, 16)
        Me.txDate.MaxLength = 0
        Me.txDate.Name = "txDate"
        Me.txDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txDate.Size = New System.Drawing.Size(121, 20)
        Me.txDate.TabIndex = 1
        Me.txDate.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(97, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Author username"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(97, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "yyyy-MM-dd"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(112, 14)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(86, 20)
        Me.DateTimePicker1.TabIndex = 8
        '
        'btnAddUniverseTeam
        '
        Me.btnAddUniverseTeam.Location = New System.Drawing.Point(326, 13)
        Me.btnAddUniverseTeam.Name = "btnAddUniverseTeam"
        Me.btnAddUniverseTeam.Size = New System.Drawing.Size(113, 25)
        Me.btnAddUniverseTeam.TabIndex = 9
        Me.btnAddUniverseTeam.Text = "Add Universe Team"
        Me.btnAddUniverseTeam.UseVisualStyleBackColor = True
        '
        'btnAddPreparation
        '
        Me.btnAddPreparation.Location = New System.Drawing.Point(326, 75)
        Me.btnAddPreparation.Name = "btnAddPreparation"
        Me.btnAddPreparation.Size = New System.Drawing.Size(113, 25)
        Me.btnAddPreparation.TabIndex = 10
        Me.btnAddPreparation.Text = "Add preparation line"
        Me.btnAddPreparation.UseVisualStyleBackColor = True
        '
        'btnAddLDDLines
        '
        Me.btnAddLDDLines.Location = New System.Drawing.Point(326, 44)
        Me.btnAddLDDLines.Name = "btnAddLDDLines"
        Me.btnAddLDDLines.Size = New System.Drawing.Size(113, 25)
        Me.btnAddLDDLines.TabIndex = 11
        Me.btnAddLDDLines.Text = "Add LDD"
        Me.btnAddLDDLines.UseVisualStyleBackColor = True
        '
        'frmHistoryEntry
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(457, 258)
        Me.Controls.Add(Me.btnAddLDDLines)
        Me.Controls.Add(Me.btnAddPreparation)
        Me.Controls.Add(Me.btnAddUniverseTeam)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.txAuthor)
        Me.Controls.Add(Me.txDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHistoryEntry"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "History Entry"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnAddUniverseTeam As System.Windows.Forms.Button
    Friend WithEvents btnAddPreparation As System.Windows.Forms.Button
    Friend WithEvents btnAddLDDLines As System.Windows.Forms.Button
#End Region 
End Class
