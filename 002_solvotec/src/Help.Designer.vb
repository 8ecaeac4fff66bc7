<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Help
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1001 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1002 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1003 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1004 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1005 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel25 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel26 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel27 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel28 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel29 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel30 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel31 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel32 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.TableLayoutPanel1)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(580, 394)
        Me.UltraPanel1.TabIndex = 3
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 67.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel3, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel6, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel7, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel9, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel5, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel8, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel10, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel4, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel11, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel12, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel13, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel14, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel15, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel16, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel17, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel18, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel19, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel20, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel25, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel26, 0, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel27, 0, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel28, 0, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel21, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel22, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel24, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel23, 1, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel29, 1, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel30, 1, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel31, 1, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel32, 1, 15)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(11, 12)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 16
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(558, 368)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(2, 2)
        Me.UltraLabel1.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(180, 25)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "PRO"
        Appearance1.TextHAlignAsString = "Left"
        Me.UltraLabel2.Appearance = Appearance1
        Me.UltraLabel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel2.Location = New System.Drawing.Point(2, 31)
        Me.UltraLabel2.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel2.TabIndex = 1
        Me.UltraLabel2.Text = "Crop Image"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel3.Location = New System.Drawing.Point(186, 31)
        Me.UltraLabel3.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel3.TabIndex = 2
        Me.UltraLabel3.Text = "Crop the image."
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(186, 2)
        Me.UltraLabel6.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(370, 25)
        Me.UltraLabel6.TabIndex = 4
        Me.UltraLabel6.Text = "Proceed"
        Appearance2.TextHAlignAsString = "Left"
        Me.UltraLabel7.Appearance = Appearance2
        Me.UltraLabel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel7.Location = New System.Drawing.Point(2, 53)
        Me.UltraLabel7.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel7.TabIndex = 4
        Me.UltraLabel7.Text = "Brightness/Contrast"
        Appearance3.TextHAlignAsString = "Left"
        Me.UltraLabel9.Appearance = Appearance3
        Me.UltraLabel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel9.Location = New System.Drawing.Point(2, 75)
        Me.UltraLabel9.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel9.TabIndex = 4
        Me.UltraLabel9.Text = "Saturation"
        Appearance4.TextHAlignAsString = "Left"
        Me.UltraLabel5.Appearance = Appearance4
        Me.UltraLabel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel5.Location = New System.Drawing.Point(2, 97)
        Me.UltraLabel5.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel5.TabIndex = 4
        Me.UltraLabel5.Text = "Resize"
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel8.Location = New System.Drawing.Point(186, 53)
        Me.UltraLabel8.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel8.TabIndex = 3
        Me.UltraLabel8.Text = "Change image Brightness and Contrast."
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel10.Location = New System.Drawing.Point(186, 75)
        Me.UltraLabel10.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel10.TabIndex = 3
        Me.UltraLabel10.Text = "Change image Saturation."
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel4.Location = New System.Drawing.Point(186, 97)
        Me.UltraLabel4.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel4.TabIndex = 3
        Me.UltraLabel4.Text = "Change image dimensions."
        Appearance5.TextHAlignAsString = "Left"
        Me.UltraLabel11.Appearance = Appearance5
        Me.UltraLabel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel11.Location = New System.Drawing.Point(2, 119)
        Me.UltraLabel11.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel11.TabIndex = 4
        Me.UltraLabel11.Text = "Print"
        '
        'UltraLabel12
        '
        Me.UltraLabel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel12.Location = New System.Drawing.Point(186, 119)
        Me.UltraLabel12.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel12.TabIndex = 3
        Me.UltraLabel12.Text = "Print current image, at size of layout image."
        Appearance6.TextHAlignAsString = "Left"
        Me.UltraLabel13.Appearance = Appearance6
        Me.UltraLabel13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel13.Location = New System.Drawing.Point(2, 141)
        Me.UltraLabel13.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel13.TabIndex = 4
        Me.UltraLabel13.Text = "Flip"
        '
        'UltraLabel14
        '
        Me.UltraLabel14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel14.Location = New System.Drawing.Point(186, 141)
        Me.UltraLabel14.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel14.TabIndex = 3
        Me.UltraLabel14.Text = "Flip image."
        Appearance7.TextHAlignAsString = "Left"
        Me.UltraLabel15.Appearance = Appearance7
        Me.UltraLabel15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel15.Location = New System.Drawing.Point(2, 163)
        Me.UltraLabel15.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel15.TabIndex = 4
        Me.UltraLabel15.Text = "Sharpen"
        '
        'UltraLabel16
        '
        Me.UltraLabel16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel16.Location = New System.Drawing.Point(186, 163)
        Me.UltraLabel16.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel16.TabIndex = 3
        Me.UltraLabel16.Text = "Change image sharpness."
        Appearance8.TextHAlignAsString = "Left"
        Me.UltraLabel17.Appearance = Appearance8
        Me.UltraLabel17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel17.Location = New System.Drawing.Point(2, 185)
        Me.UltraLabel17.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel17.TabIndex = 4
        Me.UltraLabel17.Text = "Color Balance"
        Appearance9.TextHAlignAsString = "Left"
        Me.UltraLabel18.Appearance = Appearance9
        Me.UltraLabel18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel18.Location = New System.Drawing.Point(2, 207)
        Me.UltraLabel18.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel18.TabIndex = 4
        Me.UltraLabel18.Text = "Antialiasing"
        Appearance1001.TextHAlignAsString = "Left"
        Me.UltraLabel19.Appearance = Appearance1001
        Me.UltraLabel19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel19.Location = New System.Drawing.Point(2, 229)
        Me.UltraLabel19.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel19.TabIndex = 4
        Me.UltraLabel19.Text = "Rotate Left"
        Appearance1002.TextHAlignAsString = "Left"
        Me.UltraLabel20.Appearance = Appearance1002
        Me.UltraLabel20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel20.Location = New System.Drawing.Point(2, 251)
        Me.UltraLabel20.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel20.TabIndex = 4
        Me.UltraLabel20.Text = "Rotate Right"
        Appearance1003.TextHAlignAsString = "Left"
        Me.UltraLabel25.Appearance = Appearance1003
        Me.UltraLabel25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel25.Location = New System.Drawing.Point(2, 273)
        Me.UltraLabel25.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel25.Name = "UltraLabel25"
        Me.UltraLabel25.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel25.TabIndex = 4
        Me.UltraLabel25.Text = "Auto levels"
        Appearance1004.TextHAlignAsString = "Left"
        Me.UltraLabel26.Appearance = Appearance1004
        Me.UltraLabel26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel26.Location = New System.Drawing.Point(2, 295)
        Me.UltraLabel26.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel26.Name = "UltraLabel26"
        Me.UltraLabel26.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel26.TabIndex = 4
        Me.UltraLabel26.Text = "Edge detect"
        Appearance1005.TextHAlignAsString = "Left"
        Me.UltraLabel27.Appearance = Appearance1005
        Me.UltraLabel27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel27.Location = New System.Drawing.Point(2, 317)
        Me.UltraLabel27.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel27.Name = "UltraLabel27"
        Me.UltraLabel27.Size = New System.Drawing.Size(180, 18)
        Me.UltraLabel27.TabIndex = 4
        Me.UltraLabel27.Text = "Shadow/Highlight"
        Appearance10.TextHAlignAsString = "Left"
        Me.UltraLabel28.Appearance = Appearance10
        Me.UltraLabel28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel28.Location = New System.Drawing.Point(2, 339)
        Me.UltraLabel28.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel28.Name = "UltraLabel28"
        Me.UltraLabel28.Size = New System.Drawing.Size(180, 27)
        Me.UltraLabel28.TabIndex = 4
        Me.UltraLabel28.Text = "Increase/Decrease all RGB values of the image"
        '
        'UltraLabel21
        '
        Me.UltraLabel21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel21.Location = New System.Drawing.Point(186, 207)
        Me.UltraLabel21.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel21.TabIndex = 3
        Me.UltraLabel21.Text = "Apply Antialiasing."
        '
        'UltraLabel22
        '
        Me.UltraLabel22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel22.Location = New System.Drawing.Point(186, 185)
        Me.UltraLabel22.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel22.TabIndex = 3
        Me.UltraLabel22.Text = "Change image Color Balance."
        '
        'UltraLabel24
        '
        Me.UltraLabel24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel24.Location = New System.Drawing.Point(186, 229)
        Me.UltraLabel24.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel24.Name = "UltraLabel24"
        Me.UltraLabel24.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel24.TabIndex = 3
        Me.UltraLabel24.Text = "Rotate image Left."
        '
        'UltraLabel23
        '
        Me.UltraLabel23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel23.Location = New System.Drawing.Point(186, 251)
        Me.UltraLabel23.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel23.TabIndex = 3
        Me.UltraLabel23.Text = "Rotate image Right."
        '
        'UltraLabel29
        '
        Me.UltraLabel29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel29.Location = New System.Drawing.Point(186, 273)
        Me.UltraLabel29.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel29.Name = "UltraLabel29"
        Me.UltraLabel29.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel29.TabIndex = 3
        Me.UltraLabel29.Text = "Change Auto levels to adjust for dark/light image."
        '
        'UltraLabel30
        '
        Me.UltraLabel30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel30.Location = New System.Drawing.Point(186, 295)
        Me.UltraLabel30.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel30.Name = "UltraLabel30"
        Me.UltraLabel30.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel30.TabIndex = 3
        Me.UltraLabel30.Text = "Apply Edge detect to image."
        '
        'UltraLabel31
        '
        Me.UltraLabel31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel31.Location = New System.Drawing.Point(186, 317)
        Me.UltraLabel31.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel31.Name = "UltraLabel31"
        Me.UltraLabel31.Size = New System.Drawing.Size(370, 18)
        Me.UltraLabel31.TabIndex = 3
        Me.UltraLabel31.Text = "Change image highlights and shadows."
        '
        'UltraLabel32
        '
        Me.UltraLabel32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraLabel32.Location = New System.Drawing.Point(186, 339)
        Me.UltraLabel32.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraLabel32.Name = "UltraLabel32"
        Me.UltraLabel32.Size = New System.Drawing.Size(370, 27)
        Me.UltraLabel32.TabIndex = 3
        Me.UltraLabel32.Text = "Increase/Decrease all RGB values of the image"
        '
        'Help
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(580, 394)
        Me.Controls.Add(Me.UltraPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Help"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Help"
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel15 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel17 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel22 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel23 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel24 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel25 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel26 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel27 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel28 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel29 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel30 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel31 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel32 As Infragistics.Win.Misc.UltraLabel
End Class
