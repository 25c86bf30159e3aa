<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrimGenWindow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrimGenWindow))
        Me.txResult = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelTorusType = New System.Windows.Forms.Label()
        Me.cboxPrimitiveType = New System.Windows.Forms.ComboBox()
        Me.cboxDivisions = New System.Windows.Forms.ComboBox()
        Me.cboxSegments = New System.Windows.Forms.ComboBox()
        Me.cboxTorusType = New System.Windows.Forms.ComboBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LabelMajor = New System.Windows.Forms.Label()
        Me.LabelMinor = New System.Windows.Forms.Label()
        Me.NumericUpDownMinor = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownMajor = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownDivisions = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownSegments = New System.Windows.Forms.NumericUpDown()
        Me.LabelSize = New System.Windows.Forms.Label()
        Me.NumericUpDownSize = New System.Windows.Forms.NumericUpDown()
        Me.cboxBFC = New System.Windows.Forms.ComboBox()
        Me.btnGenerate = New System.Windows.Forms.Button()
        Me.btnSaveAs = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.btnView = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabelOFFICIAL = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelDOING = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.NumericUpDownMinor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownMajor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownDivisions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSegments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txResult
        '
        Me.txResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txResult.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txResult.Location = New System.Drawing.Point(12, 152)
        Me.txResult.Multiline = True
        Me.txResult.Name = "txResult"
        Me.txResult.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txResult.Size = New System.Drawing.Size(395, 227)
        Me.txResult.TabIndex = 14
        Me.txResult.WordWrap = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "&Type"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(107, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "&Divisions"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(203, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Se&gments"
        '
        'LabelTorusType
        '
        Me.LabelTorusType.AutoSize = True
        Me.LabelTorusType.Location = New System.Drawing.Point(299, 24)
        Me.LabelTorusType.Name = "LabelTorusType"
        Me.LabelTorusType.Size = New System.Drawing.Size(61, 13)
        Me.LabelTorusType.TabIndex = 9
        Me.LabelTorusType.Text = "Torus T&ype"
        '
        'cboxPrimitiveType
        '
        Me.cboxPrimitiveType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxPrimitiveType.FormattingEnabled = True
        Me.cboxPrimitiveType.Items.AddRange(New Object() {"Circle", "Ring", "Cone", "Torus", "Cylinder", "Disc", "Disc Negative", "Chord"})
        Me.cboxPrimitiveType.Location = New System.Drawing.Point(12, 40)
        Me.cboxPrimitiveType.Name = "cboxPrimitiveType"
        Me.cboxPrimitiveType.Size = New System.Drawing.Size(90, 21)
        Me.cboxPrimitiveType.TabIndex = 2
        '
        'cboxDivisions
        '
        Me.cboxDivisions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxDivisions.FormattingEnabled = True
        Me.cboxDivisions.Items.AddRange(New Object() {"16", "48", "Custom"})
        Me.cboxDivisions.Location = New System.Drawing.Point(110, 40)
        Me.cboxDivisions.Name = "cboxDivisions"
        Me.cboxDivisions.Size = New System.Drawing.Size(90, 21)
        Me.cboxDivisions.TabIndex = 4
        '
        'cboxSegments
        '
        Me.cboxSegments.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxSegments.FormattingEnabled = True
        Me.cboxSegments.Items.AddRange(New Object() {"1-4", "2-4", "3-4", "4-4", "Custom"})
        Me.cboxSegments.Location = New System.Drawing.Point(206, 40)
        Me.cboxSegments.Name = "cboxSegments"
        Me.cboxSegments.Size = New System.Drawing.Size(90, 21)
        Me.cboxSegments.TabIndex = 7
        '
        'cboxTorusType
        '
        Me.cboxTorusType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxTorusType.FormattingEnabled = True
        Me.cboxTorusType.Items.AddRange(New Object() {"Inside", "Outside", "Tube"})
        Me.cboxTorusType.Location = New System.Drawing.Point(302, 40)
        Me.cboxTorusType.Name = "cboxTorusType"
        Me.cboxTorusType.Size = New System.Drawing.Size(90, 21)
        Me.cboxTorusType.TabIndex = 10
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(419, 24)
        Me.MenuStrip1.TabIndex = 9
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NeToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NeToolStripMenuItem
        '
        Me.NeToolStripMenuItem.Name = "NeToolStripMenuItem"
        Me.NeToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NeToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.NeToolStripMenuItem.Text = "New"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Enabled = False
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save As..."
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator1, Me.SelectAllToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.UndoToolStripMenuItem.Text = "Undo"
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(167, 6)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Enabled = False
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetOptionsToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'SetOptionsToolStripMenuItem
        '
        Me.SetOptionsToolStripMenuItem.Name = "SetOptionsToolStripMenuItem"
        Me.SetOptionsToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.SetOptionsToolStripMenuItem.Text = "&Set Options..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem1.Text = "&?"
        '
        'LabelMajor
        '
        Me.LabelMajor.AutoSize = True
        Me.LabelMajor.Location = New System.Drawing.Point(299, 77)
        Me.LabelMajor.Name = "LabelMajor"
        Me.LabelMajor.Size = New System.Drawing.Size(33, 13)
        Me.LabelMajor.TabIndex = 15
        Me.LabelMajor.Text = "Ma&jor"
        '
        'LabelMinor
        '
        Me.LabelMinor.AutoSize = True
        Me.LabelMinor.Location = New System.Drawing.Point(350, 77)
        Me.LabelMinor.Name = "LabelMinor"
        Me.LabelMinor.Size = New System.Drawing.Size(33, 13)
        Me.LabelMinor.TabIndex = 17
        Me.LabelMinor.Text = "Mi&nor"
        '
        'NumericUpDownMinor
        '
        Me.NumericUpDownMinor.BackColor = System.Drawing.SystemColors.Window
        Me.NumericUpDownMinor.Location = New System.Drawing.Point(353, 93)
        Me.NumericUpDownMinor.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDownMinor.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownMinor.Name = "NumericUpDownMinor"
        Me.NumericUpDownMinor.Size = New System.Drawing.Size(54, 20)
        Me.NumericUpDownMinor.TabIndex = 18
        Me.NumericUpDownMinor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownMinor.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDownMajor
        '
        Me.NumericUpDownMajor.BackColor = System.Drawing.SystemColors.Window
        Me.NumericUpDownMajor.Location = New System.Drawing.Point(293, 94)
        Me.NumericUpDownMajor.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDownMajor.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownMajor.Name = "NumericUpDownMajor"
        Me.NumericUpDownMajor.Size = New System.Drawing.Size(54, 20)
        Me.NumericUpDownMajor.TabIndex = 16
        Me.NumericUpDownMajor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownMajor.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'NumericUpDownDivisions
        '
        Me.NumericUpDownDivisions.BackColor = System.Drawing.SystemColors.Window
        Me.NumericUpDownDivisions.Location = New System.Drawing.Point(110, 67)
        Me.NumericUpDownDivisions.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.NumericUpDownDivisions.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownDivisions.Name = "NumericUpDownDivisions"
        Me.NumericUpDownDivisions.Size = New System.Drawing.Size(90, 20)
        Me.NumericUpDownDivisions.TabIndex = 5
        Me.NumericUpDownDivisions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownDivisions.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDownSegments
        '
        Me.NumericUpDownSegments.BackColor = System.Drawing.SystemColors.Window
        Me.NumericUpDownSegments.Location = New System.Drawing.Point(206, 67)
        Me.NumericUpDownSegments.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.NumericUpDownSegments.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownSegments.Name = "NumericUpDownSegments"
        Me.NumericUpDownSegments.Size = New System.Drawing.Size(90, 20)
        Me.NumericUpDownSegments.TabIndex = 8
        Me.NumericUpDownSegments.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownSegments.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelSize
        '
        Me.LabelSize.AutoSize = True
        Me.LabelSize.Location = New System.Drawing.Point(9, 77)
        Me.LabelSize.Name = "LabelSize"
        Me.LabelSize.Size = New System.Drawing.Size(64, 13)
        Me.LabelSize.TabIndex = 11
        Me.LabelSize.Text = "Si&ze (radius)"
        '
        'NumericUpDownSize
        '
        Me.NumericUpDownSize.BackColor = System.Drawing.SystemColors.Window
        Me.NumericUpDownSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDownSize.Location = New System.Drawing.Point(12, 94)
        Me.NumericUpDownSize.Margin = New System.Windows.Forms.Padding(0)
        Me.NumericUpDownSize.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDownSize.Minimum = New Decimal(New Integer() {1, 0, 0, 327680})
        Me.NumericUpDownSize.Name = "NumericUpDownSize"
        Me.NumericUpDownSize.Size = New System.Drawing.Size(90, 20)
        Me.NumericUpDownSize.TabIndex = 12
        Me.NumericUpDownSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownSize.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cboxBFC
        '
        Me.cboxBFC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxBFC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboxBFC.FormattingEnabled = True
        Me.cboxBFC.Items.AddRange(New Object() {"CW", "CCW"})
        Me.cboxBFC.Location = New System.Drawing.Point(172, 93)
        Me.cboxBFC.Name = "cboxBFC"
        Me.cboxBFC.Size = New System.Drawing.Size(90, 21)
        Me.cboxBFC.TabIndex = 14
        '
        'btnGenerate
        '
        Me.btnGenerate.Location = New System.Drawing.Point(125, 120)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(90, 26)
        Me.btnGenerate.TabIndex = 11
        Me.btnGenerate.Text = "Generate"
        Me.btnGenerate.UseVisualStyleBackColor = True
        Me.btnGenerate.Visible = False
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAs.Enabled = False
        Me.btnSaveAs.Location = New System.Drawing.Point(317, 119)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Size = New System.Drawing.Size(90, 26)
        Me.btnSaveAs.TabIndex = 12
        Me.btnSaveAs.Text = "&Save As..."
        Me.btnSaveAs.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(221, 120)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 26)
        Me.btnExit.TabIndex = 15
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        Me.btnExit.Visible = False
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(14, 120)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(90, 26)
        Me.btnView.TabIndex = 19
        Me.btnView.Text = "&View"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(114, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "&Winding"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabelOFFICIAL, Me.ToolStripStatusLabelDOING, Me.ToolStripProgressBar})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 382)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(419, 22)
        Me.StatusStrip1.TabIndex = 20
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabelOFFICIAL
        '
        Me.ToolStripStatusLabelOFFICIAL.AutoSize = False
        Me.ToolStripStatusLabelOFFICIAL.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabelOFFICIAL.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelOFFICIAL.Name = "ToolStripStatusLabelOFFICIAL"
        Me.ToolStripStatusLabelOFFICIAL.Size = New System.Drawing.Size(100, 17)
        '
        'ToolStripStatusLabelDOING
        '
        Me.ToolStripStatusLabelDOING.AutoSize = False
        Me.ToolStripStatusLabelDOING.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabelDOING.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelDOING.Name = "ToolStripStatusLabelDOING"
        Me.ToolStripStatusLabelDOING.Size = New System.Drawing.Size(150, 17)
        Me.ToolStripStatusLabelDOING.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripProgressBar
        '
        Me.ToolStripProgressBar.Name = "ToolStripProgressBar"
        Me.ToolStripProgressBar.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'frmPrimGenWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 404)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSaveAs)
        Me.Controls.Add(Me.btnGenerate)
        Me.Controls.Add(Me.cboxBFC)
        Me.Controls.Add(Me.NumericUpDownSize)
        Me.Controls.Add(Me.LabelSize)
        Me.Controls.Add(Me.NumericUpDownSegments)
        Me.Controls.Add(Me.NumericUpDownDivisions)
        Me.Controls.Add(Me.NumericUpDownMajor)
        Me.Controls.Add(Me.NumericUpDownMinor)
        Me.Controls.Add(Me.LabelMinor)
        Me.Controls.Add(Me.LabelMajor)
        Me.Controls.Add(Me.cboxTorusType)
        Me.Controls.Add(Me.cboxSegments)
        Me.Controls.Add(Me.cboxDivisions)
        Me.Controls.Add(Me.cboxPrimitiveType)
        Me.Controls.Add(Me.LabelTorusType)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txResult)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(427, 300)
        Me.Name = "frmPrimGenWindow"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.[Show]
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Primitive Generator 2"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.NumericUpDownMinor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownMajor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownDivisions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSegments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txResult As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelTorusType As System.Windows.Forms.Label
    Friend WithEvents cboxPrimitiveType As System.Windows.Forms.ComboBox
    Friend WithEvents cboxDivisions As System.Windows.Forms.ComboBox
    Friend WithEvents cboxSegments As System.Windows.Forms.ComboBox
    Friend WithEvents cboxTorusType As System.Windows.Forms.ComboBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelMajor As System.Windows.Forms.Label
    Friend WithEvents LabelMinor As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownMinor As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownMajor As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownDivisions As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownSegments As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelSize As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboxBFC As System.Windows.Forms.ComboBox
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents btnSaveAs As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabelOFFICIAL As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabelDOING As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar As System.Windows.Forms.ToolStripProgressBar
End Class
