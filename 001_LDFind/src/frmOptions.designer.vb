<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSearchLDrawBase = New System.Windows.Forms.Button()
        Me.TxLdrawBasePath = New System.Windows.Forms.TextBox()
        Me.LBoxPathes = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSearchAdd = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "LDraw Base Folder:"
        '
        'btnSearchLDrawBase
        '
        Me.btnSearchLDrawBase.Location = New System.Drawing.Point(361, 12)
        Me.btnSearchLDrawBase.Name = "btnSearchLDrawBase"
        Me.btnSearchLDrawBase.Size = New System.Drawing.Size(97, 25)
        Me.btnSearchLDrawBase.TabIndex = 1
        Me.btnSearchLDrawBase.Text = "Search"
        Me.ToolTip1.SetToolTip(Me.btnSearchLDrawBase, "Opens a folder browser dialog")
        Me.btnSearchLDrawBase.UseVisualStyleBackColor = True
        '
        'TxLdrawBasePath
        '
        Me.TxLdrawBasePath.Location = New System.Drawing.Point(118, 15)
        Me.TxLdrawBasePath.Name = "TxLdrawBasePath"
        Me.TxLdrawBasePath.Size = New System.Drawing.Size(237, 20)
        Me.TxLdrawBasePath.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TxLdrawBasePath, "Complete path to your Ldraw base folder." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If not set cor" & _
                "rectly automatically please use the ""Search"" button.")
        '
        'LBoxPathes
        '
        Me.LBoxPathes.FormattingEnabled = True
        Me.LBoxPathes.Location = New System.Drawing.Point(12, 65)
        Me.LBoxPathes.Name = "LBoxPathes"
        Me.LBoxPathes.Size = New System.Drawing.Size(336, 186)
        Me.LBoxPathes.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.LBoxPathes, "List of additional pathes that are also used for your library." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Files in this folders are al" & _
                "ways treated as unofficial." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Only files with the extension "".dat"" a" & _
                "re added to your search library.")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Additional pathes:"
        '
        'btnSearchAdd
        '
        Me.btnSearchAdd.Location = New System.Drawing.Point(361, 65)
        Me.btnSearchAdd.Name = "btnSearchAdd"
        Me.btnSearchAdd.Size = New System.Drawing.Size(97, 24)
        Me.btnSearchAdd.TabIndex = 5
        Me.btnSearchAdd.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.btnSearchAdd, "Open a folder browser dialog and adds the choosen path to the list.")
        Me.btnSearchAdd.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(361, 95)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(97, 24)
        Me.btnDelete.TabIndex = 6
        Me.btnDelete.Text = "Remove"
        Me.ToolTip1.SetToolTip(Me.btnDelete, "Removes the current selected path from the list.")
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(361, 190)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(97, 24)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "&Save"
        Me.ToolTip1.SetToolTip(Me.btnSave, "Saves the current settings and closes this window.")
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(361, 225)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(97, 24)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Closes this window without changing.")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 261)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnSearchAdd)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LBoxPathes)
        Me.Controls.Add(Me.TxLdrawBasePath)
        Me.Controls.Add(Me.btnSearchLDrawBase)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSearchLDrawBase As System.Windows.Forms.Button
    Friend WithEvents TxLdrawBasePath As System.Windows.Forms.TextBox
    Friend WithEvents LBoxPathes As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSearchAdd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
