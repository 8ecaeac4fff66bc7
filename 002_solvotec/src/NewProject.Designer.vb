<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class NewProject
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("ButtonExplore")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.utxtTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.utxtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.utxtScenesFolder = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.utxtTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utxtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.utxtScenesFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'utxtTitle
        '
        Me.utxtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utxtTitle.Location = New System.Drawing.Point(114, 15)
        Me.utxtTitle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.utxtTitle.Name = "utxtTitle"
        Me.utxtTitle.NullText = "<Not specified>"
        Appearance1.FontData.ItalicAsString = "True"
        Appearance1.ForeColor = System.Drawing.Color.Gray
        Me.utxtTitle.NullTextAppearance = Appearance1
        Me.utxtTitle.Size = New System.Drawing.Size(344, 24)
        Me.utxtTitle.TabIndex = 1
        Me.utxtTitle.Text = "<Not specified>"
        '
        'utxtDescription
        '
        Me.utxtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utxtDescription.Location = New System.Drawing.Point(114, 49)
        Me.utxtDescription.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.utxtDescription.Multiline = True
        Me.utxtDescription.Name = "utxtDescription"
        Me.utxtDescription.NullText = "<Not specified>"
        Appearance2.FontData.ItalicAsString = "True"
        Appearance2.ForeColor = System.Drawing.Color.Gray
        Me.utxtDescription.NullTextAppearance = Appearance2
        Me.utxtDescription.Size = New System.Drawing.Size(344, 120)
        Me.utxtDescription.TabIndex = 2
        Me.utxtDescription.Text = "<Not specified>"
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.utxtScenesFolder)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraLabel3)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnCancel)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnOK)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraLabel2)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraLabel1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.utxtDescription)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.utxtTitle)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(472, 254)
        Me.UltraPanel1.TabIndex = 3
        '
        'utxtScenesFolder
        '
        Me.utxtScenesFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        EditorButton1.Key = "ButtonExplore"
        EditorButton1.Text = "..."
        Me.utxtScenesFolder.ButtonsRight.Add(EditorButton1)
        Me.utxtScenesFolder.Location = New System.Drawing.Point(114, 176)
        Me.utxtScenesFolder.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.utxtScenesFolder.Name = "utxtScenesFolder"
        Me.utxtScenesFolder.NullText = "<Not specified>"
        Appearance3.FontData.ItalicAsString = "True"
        Appearance3.ForeColor = System.Drawing.Color.Gray
        Me.utxtScenesFolder.NullTextAppearance = Appearance3
        Me.utxtScenesFolder.Size = New System.Drawing.Size(344, 24)
        Me.utxtScenesFolder.TabIndex = 8
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.Location = New System.Drawing.Point(15, 178)
        Me.UltraLabel3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(109, 21)
        Me.UltraLabel3.TabIndex = 7
        Me.UltraLabel3.Text = "Scenes Folder:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(348, 210)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 29)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(230, 210)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 29)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "Create"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.Location = New System.Drawing.Point(15, 54)
        Me.UltraLabel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(90, 21)
        Me.UltraLabel2.TabIndex = 4
        Me.UltraLabel2.Text = "Description:"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Location = New System.Drawing.Point(15, 20)
        Me.UltraLabel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(38, 21)
        Me.UltraLabel1.TabIndex = 3
        Me.UltraLabel1.Text = "Title:"
        '
        'NewProject
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(472, 254)
        Me.Controls.Add(Me.UltraPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewProject"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create New Project"
        CType(Me.utxtTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utxtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.utxtScenesFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents utxtTitle As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents utxtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents utxtScenesFolder As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
End Class
