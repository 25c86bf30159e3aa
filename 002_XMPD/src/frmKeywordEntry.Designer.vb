<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeywordEntry
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbOfficialKeywords = New System.Windows.Forms.ListBox
        Me.txKeywords = New System.Windows.Forms.TextBox
        Me.lblKeywords = New System.Windows.Forms.Label
        Me.btnAddSelected = New System.Windows.Forms.Button
        Me.lblNumberOfKeywords = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(391, 200)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(391, 231)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 25)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "C&ancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lbOfficialKeywords)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 94)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(372, 162)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Keywords already used in official files"
        '
        'lbOfficialKeywords
        '
        Me.lbOfficialKeywords.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbOfficialKeywords.FormattingEnabled = True
        Me.lbOfficialKeywords.Location = New System.Drawing.Point(6, 12)
        Me.lbOfficialKeywords.Name = "lbOfficialKeywords"
        Me.lbOfficialKeywords.Size = New System.Drawing.Size(360, 134)
        Me.lbOfficialKeywords.TabIndex = 0
        '
        'txKeywords
        '
        Me.txKeywords.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txKeywords.Location = New System.Drawing.Point(69, 17)
        Me.txKeywords.Name = "txKeywords"
        Me.txKeywords.Size = New System.Drawing.Size(406, 20)
        Me.txKeywords.TabIndex = 3
        '
        'lblKeywords
        '
        Me.lblKeywords.AutoSize = True
        Me.lblKeywords.Location = New System.Drawing.Point(10, 20)
        Me.lblKeywords.Name = "lblKeywords"
        Me.lblKeywords.Size = New System.Drawing.Size(56, 13)
        Me.lblKeywords.TabIndex = 4
        Me.lblKeywords.Text = "Keywords:"
        '
        'btnAddSelected
        '
        Me.btnAddSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddSelected.Location = New System.Drawing.Point(391, 106)
        Me.btnAddSelected.Name = "btnAddSelected"
        Me.btnAddSelected.Size = New System.Drawing.Size(84, 25)
        Me.btnAddSelected.TabIndex = 5
        Me.btnAddSelected.Text = "Add Selected"
        Me.btnAddSelected.UseVisualStyleBackColor = True
        '
        'lblNumberOfKeywords
        '
        Me.lblNumberOfKeywords.Location = New System.Drawing.Point(391, 141)
        Me.lblNumberOfKeywords.Name = "lblNumberOfKeywords"
        Me.lblNumberOfKeywords.Size = New System.Drawing.Size(84, 20)
        Me.lblNumberOfKeywords.TabIndex = 7
        Me.lblNumberOfKeywords.Text = "lblNumberOfKeywords"
        Me.lblNumberOfKeywords.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(373, 41)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Keywords has to be in neutral language (Australian English) and are delimited by " & _
            "commata "","". If translation of keywords is on you might see the keywords in the b" & _
            "elow listbox in your own language."
        '
        'frmKeywordEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 273)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblNumberOfKeywords)
        Me.Controls.Add(Me.btnAddSelected)
        Me.Controls.Add(Me.lblKeywords)
        Me.Controls.Add(Me.txKeywords)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "frmKeywords"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmKeywords"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbOfficialKeywords As System.Windows.Forms.ListBox
    Friend WithEvents txKeywords As System.Windows.Forms.TextBox
    Friend WithEvents lblKeywords As System.Windows.Forms.Label
    Friend WithEvents btnAddSelected As System.Windows.Forms.Button
    Friend WithEvents lblNumberOfKeywords As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
