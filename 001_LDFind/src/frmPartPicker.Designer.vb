<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmPartPicker
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try

    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPartPicker))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LboxLibrary = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxSearchWords = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TxPartDetails = New System.Windows.Forms.TextBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.UserStatusInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.btnSearch = New System.Windows.Forms.Button
        Me.lblNumberOfEntries = New System.Windows.Forms.Label
        Me.btnRebuild = New System.Windows.Forms.Button
        Me.btnOption = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkBoxHideSubparts = New System.Windows.Forms.CheckBox
        Me.chkBoxHideTildeParts = New System.Windows.Forms.CheckBox
        Me.chkBoxHideUnderlineParts = New System.Windows.Forms.CheckBox
        Me.chkBoxHideOfficial = New System.Windows.Forms.CheckBox
        Me.chkBoxHideUnofficial = New System.Windows.Forms.CheckBox
        Me.chkBoxHideParts = New System.Windows.Forms.CheckBox
        Me.chkBoxHidePrimitives = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(20, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(200, 213)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'LboxLibrary
        '
        Me.LboxLibrary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LboxLibrary.FormattingEnabled = True
        Me.LboxLibrary.Location = New System.Drawing.Point(226, 60)
        Me.LboxLibrary.Name = "LboxLibrary"
        Me.LboxLibrary.Size = New System.Drawing.Size(279, 147)
        Me.LboxLibrary.Sorted = True
        Me.LboxLibrary.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.LboxLibrary, "List of all files that matches the criteria (searchword and checkboxes)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can change the checkboxes" & _
                " at any time and the changes are made immediately to this list.")
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(223, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Enter search words:"
        '
        'TxSearchWords
        '
        Me.TxSearchWords.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxSearchWords.Location = New System.Drawing.Point(226, 36)
        Me.TxSearchWords.Name = "TxSearchWords"
        Me.TxSearchWords.Size = New System.Drawing.Size(222, 20)
        Me.TxSearchWords.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TxSearchWords, "After each keystroke the resultlist is build." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can use also ""*"" and ""?"" for your search (example: ""3005p*"")." & Global.Microsoft.VisualBasic.ChrW(32) & _
                Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If searching for a specific part please add "".dat"" to the number.")
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(405, 395)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 30)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        Me.btnOK.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(405, 359)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 30)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "C&ancel"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TxPartDetails)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 284)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(379, 141)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Details"
        '
        'TxPartDetails
        '
        Me.TxPartDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxPartDetails.Location = New System.Drawing.Point(6, 19)
        Me.TxPartDetails.Multiline = True
        Me.TxPartDetails.Name = "TxPartDetails"
        Me.TxPartDetails.Size = New System.Drawing.Size(367, 116)
        Me.TxPartDetails.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TxPartDetails, "In this textbox the file details are displayed." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can select text and copy it.")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserStatusInfo})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 428)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(523, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'UserStatusInfo
        '
        Me.UserStatusInfo.Name = "UserStatusInfo"
        Me.UserStatusInfo.Size = New System.Drawing.Size(508, 17)
        Me.UserStatusInfo.Spring = True
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSearch.Location = New System.Drawing.Point(454, 34)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(51, 22)
        Me.btnSearch.TabIndex = 8
        Me.btnSearch.Text = "Search"
        Me.ToolTip1.SetToolTip(Me.btnSearch, "I think I am useless today :(")
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'lblNumberOfEntries
        '
        Me.lblNumberOfEntries.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumberOfEntries.AutoSize = True
        Me.lblNumberOfEntries.Location = New System.Drawing.Point(226, 220)
        Me.lblNumberOfEntries.Name = "lblNumberOfEntries"
        Me.lblNumberOfEntries.Size = New System.Drawing.Size(93, 13)
        Me.lblNumberOfEntries.TabIndex = 9
        Me.lblNumberOfEntries.Text = "Number of entries:"
        Me.ToolTip1.SetToolTip(Me.lblNumberOfEntries, "Number of entries in the list above that matches the current criteria.")
        '
        'btnRebuild
        '
        Me.btnRebuild.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRebuild.Location = New System.Drawing.Point(405, 284)
        Me.btnRebuild.Name = "btnRebuild"
        Me.btnRebuild.Size = New System.Drawing.Size(100, 30)
        Me.btnRebuild.TabIndex = 10
        Me.btnRebuild.Text = "Rebuild library"
        Me.ToolTip1.SetToolTip(Me.btnRebuild, "This will rebuild the library. It can take a while and can not be stopped without" & _
                " killing LDFind.")
        Me.btnRebuild.UseVisualStyleBackColor = True
        '
        'btnOption
        '
        Me.btnOption.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOption.Location = New System.Drawing.Point(405, 320)
        Me.btnOption.Name = "btnOption"
        Me.btnOption.Size = New System.Drawing.Size(99, 26)
        Me.btnOption.TabIndex = 11
        Me.btnOption.Text = "Options..."
        Me.ToolTip1.SetToolTip(Me.btnOption, "Set the Ldraw base folder and additional folder.")
        Me.btnOption.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Location = New System.Drawing.Point(20, 21)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(197, 212)
        Me.Panel1.TabIndex = 13
        '
        'chkBoxHideSubparts
        '
        Me.chkBoxHideSubparts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkBoxHideSubparts.AutoSize = True
        Me.chkBoxHideSubparts.Location = New System.Drawing.Point(120, 239)
        Me.chkBoxHideSubparts.Name = "chkBoxHideSubparts"
        Me.chkBoxHideSubparts.Size = New System.Drawing.Size(91, 17)
        Me.chkBoxHideSubparts.TabIndex = 14
        Me.chkBoxHideSubparts.Text = "Hide subparts"
        Me.ToolTip1.SetToolTip(Me.chkBoxHideSubparts, "If checked all subparts are hidden.")
        Me.chkBoxHideSubparts.UseVisualStyleBackColor = True
        '
        'chkBoxHideTildeParts
        '
        Me.chkBoxHideTildeParts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkBoxHideTildeParts.AutoSize = True
        Me.chkBoxHideTildeParts.Location = New System.Drawing.Point(217, 239)
        Me.chkBoxHideTildeParts.Name = "chkBoxHideTildeParts"
        Me.chkBoxHideTildeParts.Size = New System.Drawing.Size(81, 17)
        Me.chkBoxHideTildeParts.TabIndex = 15
        Me.chkBoxHideTildeParts.Text = "Hide ~parts"
        Me.ToolTip1.SetToolTip(Me.chkBoxHideTildeParts, "If checked all parts with the tilde in front of the part description are hidden.")
        Me.chkBoxHideTildeParts.UseVisualStyleBackColor = True
        '
        'chkBoxHideUnderlineParts
        '
        Me.chkBoxHideUnderlineParts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkBoxHideUnderlineParts.AutoSize = True
        Me.chkBoxHideUnderlineParts.Location = New System.Drawing.Point(304, 239)
        Me.chkBoxHideUnderlineParts.Name = "chkBoxHideUnderlineParts"
        Me.chkBoxHideUnderlineParts.Size = New System.Drawing.Size(80, 17)
        Me.chkBoxHideUnderlineParts.TabIndex = 16
        Me.chkBoxHideUnderlineParts.Text = "Hide _parts"
        Me.ToolTip1.SetToolTip(Me.chkBoxHideUnderlineParts, "If checked all parts with the underscore in front of the part description are hidd" & _
                "en.")
        Me.chkBoxHideUnderlineParts.UseVisualStyleBackColor = True
        '
        'chkBoxHideOfficial
        '
        Me.chkBoxHideOfficial.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkBoxHideOfficial.AutoSize = True
        Me.chkBoxHideOfficial.Location = New System.Drawing.Point(20, 261)
        Me.chkBoxHideOfficial.Name = "chkBoxHideOfficial"
        Me.chkBoxHideOfficial.Size = New System.Drawing.Size(81, 17)
        Me.chkBoxHideOfficial.TabIndex = 17
        Me.chkBoxHideOfficial.Text = "Hide official"
        Me.ToolTip1.SetToolTip(Me.chkBoxHideOfficial, "If checked all official files are hidden.")
        Me.chkBoxHideOfficial.UseVisualStyleBackColor = True
        '
        'chkBoxHideUnofficial
        '
        Me.chkBoxHideUnofficial.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkBoxHideUnofficial.AutoSize = True
        Me.chkBoxHideUnofficial.Location = New System.Drawing.Point(120, 261)
        Me.chkBoxHideUnofficial.Name = "chkBoxHideUnofficial"
        Me.chkBoxHideUnofficial.Size = New System.Drawing.Size(93, 17)
        Me.chkBoxHideUnofficial.TabIndex = 18
        Me.chkBoxHideUnofficial.Text = "Hide unofficial"
        Me.ToolTip1.SetToolTip(Me.chkBoxHideUnofficial, "If checked all unofficial files are hidden.")
        Me.chkBoxHideUnofficial.UseVisualStyleBackColor = True
        '
        'chkBoxHideParts
        '
        Me.chkBoxHideParts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkBoxHideParts.AutoSize = True
        Me.chkBoxHideParts.Location = New System.Drawing.Point(390, 239)
        Me.chkBoxHideParts.Name = "chkBoxHideParts"
        Me.chkBoxHideParts.Size = New System.Drawing.Size(74, 17)
        Me.chkBoxHideParts.TabIndex = 19
        Me.chkBoxHideParts.Text = "Hide parts"
        Me.ToolTip1.SetToolTip(Me.chkBoxHideParts, "If checked all parts (and shortcuts) are hidden.")
        Me.chkBoxHideParts.UseVisualStyleBackColor = True
        '
        'chkBoxHidePrimitives
        '
        Me.chkBoxHidePrimitives.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkBoxHidePrimitives.AutoSize = True
        Me.chkBoxHidePrimitives.Location = New System.Drawing.Point(20, 239)
        Me.chkBoxHidePrimitives.Name = "chkBoxHidePrimitives"
        Me.chkBoxHidePrimitives.Size = New System.Drawing.Size(94, 17)
        Me.chkBoxHidePrimitives.TabIndex = 20
        Me.chkBoxHidePrimitives.Text = "Hide primitives"
        Me.ToolTip1.SetToolTip(Me.chkBoxHidePrimitives, "If checked all primitives are hidden.")
        Me.chkBoxHidePrimitives.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'frmPartPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(523, 450)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.chkBoxHidePrimitives)
        Me.Controls.Add(Me.chkBoxHideParts)
        Me.Controls.Add(Me.chkBoxHideUnofficial)
        Me.Controls.Add(Me.chkBoxHideOfficial)
        Me.Controls.Add(Me.chkBoxHideUnderlineParts)
        Me.Controls.Add(Me.chkBoxHideTildeParts)
        Me.Controls.Add(Me.chkBoxHideSubparts)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnOption)
        Me.Controls.Add(Me.btnRebuild)
        Me.Controls.Add(Me.lblNumberOfEntries)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TxSearchWords)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LboxLibrary)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(539, 431)
        Me.Name = "frmPartPicker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Part picker"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LboxLibrary As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxSearchWords As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxPartDetails As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents UserStatusInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lblNumberOfEntries As System.Windows.Forms.Label
    Friend WithEvents btnRebuild As System.Windows.Forms.Button
    Friend WithEvents btnOption As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkBoxHideSubparts As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxHideTildeParts As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxHideUnderlineParts As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxHideOfficial As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxHideUnofficial As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxHideParts As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxHidePrimitives As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
