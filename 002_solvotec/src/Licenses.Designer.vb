<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Licenses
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Licenses))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraFormattedTextEditor1 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.btnAgree = New Infragistics.Win.Misc.UltraButton()
        Me.btnDisagree = New Infragistics.Win.Misc.UltraButton()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraFormattedTextEditor2 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.UltraFormattedTextEditor3 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraFormattedTextEditor1
        '
        Appearance1.FontData.BoldAsString = "False"
        Appearance1.FontData.ItalicAsString = "False"
        Appearance1.FontData.Name = "ARIAL"
        Appearance1.FontData.SizeInPoints = 7.8!
        Appearance1.FontData.StrikeoutAsString = "False"
        Appearance1.FontData.UnderlineAsString = "False"
        Me.UltraFormattedTextEditor1.Appearance = Appearance1
        Me.UltraFormattedTextEditor1.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraFormattedTextEditor1.Location = New System.Drawing.Point(0, 0)
        Me.UltraFormattedTextEditor1.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraFormattedTextEditor1.Name = "UltraFormattedTextEditor1"
        Me.UltraFormattedTextEditor1.ReadOnly = True
        Me.UltraFormattedTextEditor1.Size = New System.Drawing.Size(553, 218)
        Me.UltraFormattedTextEditor1.TabIndex = 0
        Me.UltraFormattedTextEditor1.Value = resources.GetString("UltraFormattedTextEditor1.Value")
        '
        'btnAgree
        '
        Me.btnAgree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAgree.Location = New System.Drawing.Point(568, 348)
        Me.btnAgree.Margin = New System.Windows.Forms.Padding(2)
        Me.btnAgree.Name = "btnAgree"
        Me.btnAgree.Size = New System.Drawing.Size(112, 34)
        Me.btnAgree.TabIndex = 1
        Me.btnAgree.Text = "Annehmen"
        '
        'btnDisagree
        '
        Me.btnDisagree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDisagree.Location = New System.Drawing.Point(451, 348)
        Me.btnDisagree.Margin = New System.Windows.Forms.Padding(2)
        Me.btnDisagree.Name = "btnDisagree"
        Me.btnDisagree.Size = New System.Drawing.Size(112, 34)
        Me.btnDisagree.TabIndex = 2
        Me.btnDisagree.Text = "Ablehnen"
        '
        'UltraPanel1
        '
        Me.UltraPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraFormattedTextEditor3)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraFormattedTextEditor2)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraFormattedTextEditor1)
        Me.UltraPanel1.Location = New System.Drawing.Point(16, 16)
        Me.UltraPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1010, 316)
        Me.UltraPanel1.TabIndex = 3
        '
        'UltraFormattedTextEditor2
        '
        Appearance2.FontData.BoldAsString = "False"
        Appearance2.FontData.ItalicAsString = "False"
        Appearance2.FontData.Name = "ARIAL"
        Appearance2.FontData.SizeInPoints = 7.8!
        Appearance2.FontData.StrikeoutAsString = "False"
        Appearance2.FontData.UnderlineAsString = "False"
        Me.UltraFormattedTextEditor2.Appearance = Appearance2
        Me.UltraFormattedTextEditor2.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraFormattedTextEditor2.Location = New System.Drawing.Point(552, 0)
        Me.UltraFormattedTextEditor2.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraFormattedTextEditor2.Name = "UltraFormattedTextEditor2"
        Me.UltraFormattedTextEditor2.ReadOnly = True
        Me.UltraFormattedTextEditor2.Size = New System.Drawing.Size(457, 218)
        Me.UltraFormattedTextEditor2.TabIndex = 1
        Me.UltraFormattedTextEditor2.Value = resources.GetString("UltraFormattedTextEditor2.Value")
        '
        'UltraFormattedTextEditor3
        '
        Appearance3.FontData.BoldAsString = "False"
        Appearance3.FontData.ItalicAsString = "False"
        Appearance3.FontData.Name = "ARIAL"
        Appearance3.FontData.SizeInPoints = 7.8!
        Appearance3.FontData.StrikeoutAsString = "False"
        Appearance3.FontData.UnderlineAsString = "False"
        Me.UltraFormattedTextEditor3.Appearance = Appearance3
        Me.UltraFormattedTextEditor3.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraFormattedTextEditor3.Location = New System.Drawing.Point(0, 217)
        Me.UltraFormattedTextEditor3.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraFormattedTextEditor3.Name = "UltraFormattedTextEditor3"
        Me.UltraFormattedTextEditor3.ReadOnly = True
        Me.UltraFormattedTextEditor3.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.WhenNeeded
        Me.UltraFormattedTextEditor3.Size = New System.Drawing.Size(1009, 99)
        Me.UltraFormattedTextEditor3.TabIndex = 2
        Me.UltraFormattedTextEditor3.Value = resources.GetString("UltraFormattedTextEditor3.Value")
        '
        'Licenses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1042, 398)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me.btnDisagree)
        Me.Controls.Add(Me.btnAgree)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Licenses"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "License Agreement "
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraFormattedTextEditor1 As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents btnAgree As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDisagree As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraFormattedTextEditor3 As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents UltraFormattedTextEditor2 As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
End Class
