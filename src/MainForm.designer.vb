<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
  Inherits System.Windows.Forms.Form

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer

  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla mediante l'editor del codice.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.IEC_Generator = New System.Windows.Forms.TabPage
        Me.groupBitmap = New System.Windows.Forms.GroupBox
        Me.cmdOpenFile = New System.Windows.Forms.Button
        Me.txtBitmapFile = New System.Windows.Forms.TextBox
        Me.LabelSourceBitmap = New System.Windows.Forms.Label
        Me.cmdParseInternally = New System.Windows.Forms.Button
        Me.LabelIECGenerator = New System.Windows.Forms.Label
        Me.cmdSavePlf = New System.Windows.Forms.Button
        Me.cmdCopy = New System.Windows.Forms.Button
        Me.txtOut = New System.Windows.Forms.TextBox
        Me.Bitmap_Generator = New System.Windows.Forms.TabPage
        Me.LabelBitmapGenerator = New System.Windows.Forms.Label
        Me.groupFont = New System.Windows.Forms.GroupBox
        Me.chkEmbeddedMap = New System.Windows.Forms.CheckBox
        Me.txtVertMargin = New System.Windows.Forms.TextBox
        Me.chkManualVertAlign = New System.Windows.Forms.CheckBox
        Me.CellW = New System.Windows.Forms.TextBox
        Me.CellH = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkProportional = New System.Windows.Forms.CheckBox
        Me.LabelCellSize = New System.Windows.Forms.Label
        Me.LabelFontname = New System.Windows.Forms.Label
        Me.fontSize = New System.Windows.Forms.NumericUpDown
        Me.comboFontName = New IECFontDesigner.FontComboBox
        Me.LabelSize = New System.Windows.Forms.Label
        Me.chkBold = New System.Windows.Forms.CheckBox
        Me.chkItalic = New System.Windows.Forms.CheckBox
        Me.chkUnderline = New System.Windows.Forms.CheckBox
        Me.chkDrawAllChars = New System.Windows.Forms.CheckBox
        Me.cmdDeselectAll = New System.Windows.Forms.Button
        Me.cmdSelectAll = New System.Windows.Forms.Button
        Me.LabelPreview = New System.Windows.Forms.Label
        Me.LabelSubsets = New System.Windows.Forms.Label
        Me.SubsetsList = New IECFontDesigner.CheckedSubsetListBox
        Me.cmdSaveBmp = New System.Windows.Forms.Button
        Me.PictureBoxPreview = New IECFontDesigner.ScrollablePictureBox
        Me.MainTabControl = New System.Windows.Forms.TabControl
        Me.Bitmap_Merging = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtBitmapFile2 = New System.Windows.Forms.TextBox
        Me.txtBitmapFile1 = New System.Windows.Forms.TextBox
        Me.cmdSplit = New System.Windows.Forms.Button
        Me.LabelBitmapMerging = New System.Windows.Forms.Label
        Me.ScrollablePictureBox1 = New IECFontDesigner.ScrollablePictureBox
        Me.FrameList2 = New IECFontDesigner.CheckedSubsetListBox
        Me.FrameList1 = New IECFontDesigner.CheckedSubsetListBox
        Me.IEC_Generator.SuspendLayout()
        Me.groupBitmap.SuspendLayout()
        Me.Bitmap_Generator.SuspendLayout()
        Me.groupFont.SuspendLayout()
        CType(Me.CellH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabControl.SuspendLayout()
        Me.Bitmap_Merging.SuspendLayout()
        Me.SuspendLayout()
        '
        'IEC_Generator
        '
        Me.IEC_Generator.BackColor = System.Drawing.Color.Transparent
        Me.IEC_Generator.Controls.Add(Me.groupBitmap)
        Me.IEC_Generator.Controls.Add(Me.LabelIECGenerator)
        Me.IEC_Generator.Controls.Add(Me.cmdSavePlf)
        Me.IEC_Generator.Controls.Add(Me.cmdCopy)
        Me.IEC_Generator.Controls.Add(Me.txtOut)
        Me.IEC_Generator.Location = New System.Drawing.Point(4, 22)
        Me.IEC_Generator.Margin = New System.Windows.Forms.Padding(2)
        Me.IEC_Generator.Name = "IEC_Generator"
        Me.IEC_Generator.Padding = New System.Windows.Forms.Padding(2)
        Me.IEC_Generator.Size = New System.Drawing.Size(774, 541)
        Me.IEC_Generator.TabIndex = 1
        Me.IEC_Generator.Text = "IEC generator"
        Me.IEC_Generator.UseVisualStyleBackColor = True
        '
        'groupBitmap
        '
        Me.groupBitmap.Controls.Add(Me.cmdOpenFile)
        Me.groupBitmap.Controls.Add(Me.txtBitmapFile)
        Me.groupBitmap.Controls.Add(Me.LabelSourceBitmap)
        Me.groupBitmap.Controls.Add(Me.cmdParseInternally)
        Me.groupBitmap.Location = New System.Drawing.Point(11, 7)
        Me.groupBitmap.Name = "groupBitmap"
        Me.groupBitmap.Size = New System.Drawing.Size(520, 90)
        Me.groupBitmap.TabIndex = 27
        Me.groupBitmap.TabStop = False
        Me.groupBitmap.Text = "Bitmap"
        '
        'cmdOpenFile
        '
        Me.cmdOpenFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOpenFile.Location = New System.Drawing.Point(385, 19)
        Me.cmdOpenFile.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOpenFile.Name = "cmdOpenFile"
        Me.cmdOpenFile.Size = New System.Drawing.Size(120, 22)
        Me.cmdOpenFile.TabIndex = 3
        Me.cmdOpenFile.Text = "From bitmap"
        Me.cmdOpenFile.UseVisualStyleBackColor = True
        '
        'txtBitmapFile
        '
        Me.txtBitmapFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBitmapFile.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Filename", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtBitmapFile.Location = New System.Drawing.Point(90, 20)
        Me.txtBitmapFile.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBitmapFile.Name = "txtBitmapFile"
        Me.txtBitmapFile.Size = New System.Drawing.Size(292, 20)
        Me.txtBitmapFile.TabIndex = 2
        Me.txtBitmapFile.Text = My.MySettings.Default.Filename
        '
        'LabelSourceBitmap
        '
        Me.LabelSourceBitmap.AutoSize = True
        Me.LabelSourceBitmap.Location = New System.Drawing.Point(11, 23)
        Me.LabelSourceBitmap.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelSourceBitmap.Name = "LabelSourceBitmap"
        Me.LabelSourceBitmap.Size = New System.Drawing.Size(75, 13)
        Me.LabelSourceBitmap.TabIndex = 1
        Me.LabelSourceBitmap.Text = "Source bitmap"
        '
        'cmdParseInternally
        '
        Me.cmdParseInternally.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdParseInternally.Location = New System.Drawing.Point(385, 54)
        Me.cmdParseInternally.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdParseInternally.Name = "cmdParseInternally"
        Me.cmdParseInternally.Size = New System.Drawing.Size(120, 22)
        Me.cmdParseInternally.TabIndex = 4
        Me.cmdParseInternally.Text = "From generator"
        Me.cmdParseInternally.UseVisualStyleBackColor = True
        '
        'LabelIECGenerator
        '
        Me.LabelIECGenerator.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelIECGenerator.AutoSize = True
        Me.LabelIECGenerator.Location = New System.Drawing.Point(551, 23)
        Me.LabelIECGenerator.Name = "LabelIECGenerator"
        Me.LabelIECGenerator.Size = New System.Drawing.Size(174, 26)
        Me.LabelIECGenerator.TabIndex = 8
        Me.LabelIECGenerator.Text = "Here you can convert the bitmap" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "you've created or previously saved." & _
            ""
        '
        'cmdSavePlf
        '
        Me.cmdSavePlf.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSavePlf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSavePlf.Location = New System.Drawing.Point(642, 510)
        Me.cmdSavePlf.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdSavePlf.Name = "cmdSavePlf"
        Me.cmdSavePlf.Size = New System.Drawing.Size(128, 27)
        Me.cmdSavePlf.TabIndex = 7
        Me.cmdSavePlf.Text = "Save"
        Me.cmdSavePlf.UseVisualStyleBackColor = True
        '
        'cmdCopy
        '
        Me.cmdCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCopy.Location = New System.Drawing.Point(4, 510)
        Me.cmdCopy.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(128, 27)
        Me.cmdCopy.TabIndex = 6
        Me.cmdCopy.Text = "Copy to clipboard"
        Me.cmdCopy.UseVisualStyleBackColor = True
        '
        'txtOut
        '
        Me.txtOut.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOut.BackColor = System.Drawing.SystemColors.Window
        Me.txtOut.Font = New System.Drawing.Font("DejaVu Sans", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOut.Location = New System.Drawing.Point(7, 102)
        Me.txtOut.Margin = New System.Windows.Forms.Padding(2)
        Me.txtOut.Multiline = True
        Me.txtOut.Name = "txtOut"
        Me.txtOut.ReadOnly = True
        Me.txtOut.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtOut.Size = New System.Drawing.Size(766, 405)
        Me.txtOut.TabIndex = 5
        Me.txtOut.WordWrap = False
        '
        'Bitmap_Generator
        '
        Me.Bitmap_Generator.BackColor = System.Drawing.Color.Transparent
        Me.Bitmap_Generator.Controls.Add(Me.LabelBitmapGenerator)
        Me.Bitmap_Generator.Controls.Add(Me.groupFont)
        Me.Bitmap_Generator.Controls.Add(Me.chkDrawAllChars)
        Me.Bitmap_Generator.Controls.Add(Me.cmdDeselectAll)
        Me.Bitmap_Generator.Controls.Add(Me.cmdSelectAll)
        Me.Bitmap_Generator.Controls.Add(Me.LabelPreview)
        Me.Bitmap_Generator.Controls.Add(Me.LabelSubsets)
        Me.Bitmap_Generator.Controls.Add(Me.SubsetsList)
        Me.Bitmap_Generator.Controls.Add(Me.cmdSaveBmp)
        Me.Bitmap_Generator.Controls.Add(Me.PictureBoxPreview)
        Me.Bitmap_Generator.Location = New System.Drawing.Point(4, 22)
        Me.Bitmap_Generator.Margin = New System.Windows.Forms.Padding(2)
        Me.Bitmap_Generator.Name = "Bitmap_Generator"
        Me.Bitmap_Generator.Padding = New System.Windows.Forms.Padding(2)
        Me.Bitmap_Generator.Size = New System.Drawing.Size(774, 541)
        Me.Bitmap_Generator.TabIndex = 0
        Me.Bitmap_Generator.Text = "Bitmap generator"
        Me.Bitmap_Generator.UseVisualStyleBackColor = True
        '
        'LabelBitmapGenerator
        '
        Me.LabelBitmapGenerator.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelBitmapGenerator.AutoSize = True
        Me.LabelBitmapGenerator.Location = New System.Drawing.Point(615, 22)
        Me.LabelBitmapGenerator.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelBitmapGenerator.Name = "LabelBitmapGenerator"
        Me.LabelBitmapGenerator.Size = New System.Drawing.Size(159, 39)
        Me.LabelBitmapGenerator.TabIndex = 27
        Me.LabelBitmapGenerator.Text = "Here you can generate a bitmap" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "containing your selected fon" & _
            "t" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and save it to file."
        '
        'groupFont
        '
        Me.groupFont.Controls.Add(Me.chkEmbeddedMap)
        Me.groupFont.Controls.Add(Me.txtVertMargin)
        Me.groupFont.Controls.Add(Me.chkManualVertAlign)
        Me.groupFont.Controls.Add(Me.CellW)
        Me.groupFont.Controls.Add(Me.CellH)
        Me.groupFont.Controls.Add(Me.Label5)
        Me.groupFont.Controls.Add(Me.Label4)
        Me.groupFont.Controls.Add(Me.chkProportional)
        Me.groupFont.Controls.Add(Me.LabelCellSize)
        Me.groupFont.Controls.Add(Me.LabelFontname)
        Me.groupFont.Controls.Add(Me.fontSize)
        Me.groupFont.Controls.Add(Me.comboFontName)
        Me.groupFont.Controls.Add(Me.LabelSize)
        Me.groupFont.Controls.Add(Me.chkBold)
        Me.groupFont.Controls.Add(Me.chkItalic)
        Me.groupFont.Controls.Add(Me.chkUnderline)
        Me.groupFont.Location = New System.Drawing.Point(11, 7)
        Me.groupFont.Name = "groupFont"
        Me.groupFont.Size = New System.Drawing.Size(651, 90)
        Me.groupFont.TabIndex = 26
        Me.groupFont.TabStop = False
        Me.groupFont.Text = "Font"
        '
        'chkEmbeddedMap
        '
        Me.chkEmbeddedMap.AutoSize = True
        Me.chkEmbeddedMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmbeddedMap.Location = New System.Drawing.Point(398, 63)
        Me.chkEmbeddedMap.Margin = New System.Windows.Forms.Padding(2)
        Me.chkEmbeddedMap.Name = "chkEmbeddedMap"
        Me.chkEmbeddedMap.Size = New System.Drawing.Size(101, 17)
        Me.chkEmbeddedMap.TabIndex = 41
        Me.chkEmbeddedMap.Text = "Embedded Map"
        Me.chkEmbeddedMap.UseVisualStyleBackColor = True
        '
        'txtVertMargin
        '
        Me.txtVertMargin.Location = New System.Drawing.Point(538, 42)
        Me.txtVertMargin.Name = "txtVertMargin"
        Me.txtVertMargin.Size = New System.Drawing.Size(51, 20)
        Me.txtVertMargin.TabIndex = 40
        Me.txtVertMargin.Text = "0"
        '
        'chkManualVertAlign
        '
        Me.chkManualVertAlign.AutoSize = True
        Me.chkManualVertAlign.Location = New System.Drawing.Point(538, 22)
        Me.chkManualVertAlign.Name = "chkManualVertAlign"
        Me.chkManualVertAlign.Size = New System.Drawing.Size(107, 17)
        Me.chkManualVertAlign.TabIndex = 39
        Me.chkManualVertAlign.Text = "Manual vert align"
        Me.chkManualVertAlign.UseVisualStyleBackColor = True
        '
        'CellW
        '
        Me.CellW.Location = New System.Drawing.Point(398, 38)
        Me.CellW.Name = "CellW"
        Me.CellW.Size = New System.Drawing.Size(48, 20)
        Me.CellW.TabIndex = 27
        Me.CellW.Text = "8"
        '
        'CellH
        '
        Me.CellH.Increment = New Decimal(New Integer() {8, 0, 0, 0})
        Me.CellH.Location = New System.Drawing.Point(460, 38)
        Me.CellH.Margin = New System.Windows.Forms.Padding(2)
        Me.CellH.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.CellH.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.CellH.Name = "CellH"
        Me.CellH.Size = New System.Drawing.Size(54, 20)
        Me.CellH.TabIndex = 38
        Me.CellH.Value = New Decimal(New Integer() {16, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(414, 24)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(18, 13)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "W"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(430, 9)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Cell size"
        '
        'chkProportional
        '
        Me.chkProportional.AutoSize = True
        Me.chkProportional.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProportional.Location = New System.Drawing.Point(300, 63)
        Me.chkProportional.Margin = New System.Windows.Forms.Padding(2)
        Me.chkProportional.Name = "chkProportional"
        Me.chkProportional.Size = New System.Drawing.Size(82, 17)
        Me.chkProportional.TabIndex = 33
        Me.chkProportional.Text = "Proportional"
        Me.chkProportional.UseVisualStyleBackColor = True
        '
        'LabelCellSize
        '
        Me.LabelCellSize.AutoSize = True
        Me.LabelCellSize.Location = New System.Drawing.Point(475, 23)
        Me.LabelCellSize.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelCellSize.Name = "LabelCellSize"
        Me.LabelCellSize.Size = New System.Drawing.Size(15, 13)
        Me.LabelCellSize.TabIndex = 31
        Me.LabelCellSize.Text = "H"
        '
        'LabelFontname
        '
        Me.LabelFontname.AutoSize = True
        Me.LabelFontname.Location = New System.Drawing.Point(5, 16)
        Me.LabelFontname.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelFontname.Name = "LabelFontname"
        Me.LabelFontname.Size = New System.Drawing.Size(35, 13)
        Me.LabelFontname.TabIndex = 1
        Me.LabelFontname.Text = "Name"
        '
        'fontSize
        '
        Me.fontSize.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "FontSize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.fontSize.Location = New System.Drawing.Point(300, 33)
        Me.fontSize.Margin = New System.Windows.Forms.Padding(2)
        Me.fontSize.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.fontSize.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.fontSize.Name = "fontSize"
        Me.fontSize.Size = New System.Drawing.Size(54, 20)
        Me.fontSize.TabIndex = 4
        Me.fontSize.Value = My.MySettings.Default.FontSize
        '
        'comboFontName
        '
        Me.comboFontName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.comboFontName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.comboFontName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comboFontName.FormattingEnabled = True
        Me.comboFontName.ItemHeight = 15
        Me.comboFontName.Location = New System.Drawing.Point(5, 33)
        Me.comboFontName.Margin = New System.Windows.Forms.Padding(2)
        Me.comboFontName.Name = "comboFontName"
        Me.comboFontName.Size = New System.Drawing.Size(286, 21)
        Me.comboFontName.TabIndex = 2
        '
        'LabelSize
        '
        Me.LabelSize.AutoSize = True
        Me.LabelSize.Location = New System.Drawing.Point(300, 16)
        Me.LabelSize.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelSize.Name = "LabelSize"
        Me.LabelSize.Size = New System.Drawing.Size(51, 13)
        Me.LabelSize.TabIndex = 3
        Me.LabelSize.Text = "Font Size"
        '
        'chkBold
        '
        Me.chkBold.AutoSize = True
        Me.chkBold.Checked = My.MySettings.Default.FontBold
        Me.chkBold.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "FontBold", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkBold.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBold.Location = New System.Drawing.Point(10, 63)
        Me.chkBold.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBold.Name = "chkBold"
        Me.chkBold.Size = New System.Drawing.Size(51, 17)
        Me.chkBold.TabIndex = 7
        Me.chkBold.Text = "Bold"
        Me.chkBold.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkBold.UseVisualStyleBackColor = True
        '
        'chkItalic
        '
        Me.chkItalic.AutoSize = True
        Me.chkItalic.Checked = My.MySettings.Default.FontItalic
        Me.chkItalic.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "FontItalic", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkItalic.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkItalic.Location = New System.Drawing.Point(61, 63)
        Me.chkItalic.Margin = New System.Windows.Forms.Padding(2)
        Me.chkItalic.Name = "chkItalic"
        Me.chkItalic.Size = New System.Drawing.Size(48, 17)
        Me.chkItalic.TabIndex = 8
        Me.chkItalic.Text = "Italic"
        Me.chkItalic.UseVisualStyleBackColor = True
        '
        'chkUnderline
        '
        Me.chkUnderline.AutoSize = True
        Me.chkUnderline.Checked = My.MySettings.Default.FontUnderline
        Me.chkUnderline.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "FontUnderline", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkUnderline.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUnderline.Location = New System.Drawing.Point(109, 63)
        Me.chkUnderline.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUnderline.Name = "chkUnderline"
        Me.chkUnderline.Size = New System.Drawing.Size(71, 17)
        Me.chkUnderline.TabIndex = 9
        Me.chkUnderline.Text = "Underline"
        Me.chkUnderline.UseVisualStyleBackColor = True
        '
        'chkDrawAllChars
        '
        Me.chkDrawAllChars.AutoSize = True
        Me.chkDrawAllChars.Checked = My.MySettings.Default.DrawUnmanagedChars
        Me.chkDrawAllChars.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDrawAllChars.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "DrawUnmanagedChars", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkDrawAllChars.Location = New System.Drawing.Point(87, 291)
        Me.chkDrawAllChars.Name = "chkDrawAllChars"
        Me.chkDrawAllChars.Size = New System.Drawing.Size(135, 17)
        Me.chkDrawAllChars.TabIndex = 22
        Me.chkDrawAllChars.Text = "Print unmanaged chars"
        Me.chkDrawAllChars.UseVisualStyleBackColor = True
        '
        'cmdDeselectAll
        '
        Me.cmdDeselectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeselectAll.Location = New System.Drawing.Point(657, 96)
        Me.cmdDeselectAll.Name = "cmdDeselectAll"
        Me.cmdDeselectAll.Size = New System.Drawing.Size(105, 20)
        Me.cmdDeselectAll.TabIndex = 19
        Me.cmdDeselectAll.Text = "Deselect All"
        Me.cmdDeselectAll.UseVisualStyleBackColor = True
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectAll.Location = New System.Drawing.Point(546, 96)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(105, 20)
        Me.cmdSelectAll.TabIndex = 18
        Me.cmdSelectAll.Text = "Select All"
        Me.cmdSelectAll.UseVisualStyleBackColor = True
        '
        'LabelPreview
        '
        Me.LabelPreview.AutoSize = True
        Me.LabelPreview.Location = New System.Drawing.Point(11, 293)
        Me.LabelPreview.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelPreview.Name = "LabelPreview"
        Me.LabelPreview.Size = New System.Drawing.Size(45, 13)
        Me.LabelPreview.TabIndex = 17
        Me.LabelPreview.Text = "Preview"
        '
        'LabelSubsets
        '
        Me.LabelSubsets.AutoSize = True
        Me.LabelSubsets.Location = New System.Drawing.Point(11, 100)
        Me.LabelSubsets.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelSubsets.Name = "LabelSubsets"
        Me.LabelSubsets.Size = New System.Drawing.Size(88, 13)
        Me.LabelSubsets.TabIndex = 16
        Me.LabelSubsets.Text = "Unicode Subsets"
        '
        'SubsetsList
        '
        Me.SubsetsList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SubsetsList.CheckOnClick = True
        Me.SubsetsList.ColumnWidth = 250
        Me.SubsetsList.Location = New System.Drawing.Point(11, 116)
        Me.SubsetsList.MultiColumn = True
        Me.SubsetsList.Name = "SubsetsList"
        Me.SubsetsList.Size = New System.Drawing.Size(751, 169)
        Me.SubsetsList.TabIndex = 12
        '
        'cmdSaveBmp
        '
        Me.cmdSaveBmp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveBmp.Location = New System.Drawing.Point(11, 512)
        Me.cmdSaveBmp.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdSaveBmp.Name = "cmdSaveBmp"
        Me.cmdSaveBmp.Size = New System.Drawing.Size(133, 25)
        Me.cmdSaveBmp.TabIndex = 11
        Me.cmdSaveBmp.Text = "Save bitmap to file..."
        Me.cmdSaveBmp.UseVisualStyleBackColor = True
        '
        'PictureBoxPreview
        '
        Me.PictureBoxPreview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxPreview.Image = Nothing
        Me.PictureBoxPreview.Location = New System.Drawing.Point(11, 312)
        Me.PictureBoxPreview.Margin = New System.Windows.Forms.Padding(2)
        Me.PictureBoxPreview.Name = "PictureBoxPreview"
        Me.PictureBoxPreview.Size = New System.Drawing.Size(751, 196)
        Me.PictureBoxPreview.TabIndex = 10
        Me.PictureBoxPreview.TabStop = False
        Me.PictureBoxPreview.Zoom = 1
        '
        'MainTabControl
        '
        Me.MainTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabControl.Controls.Add(Me.Bitmap_Generator)
        Me.MainTabControl.Controls.Add(Me.IEC_Generator)
        Me.MainTabControl.Controls.Add(Me.Bitmap_Merging)
        Me.MainTabControl.Location = New System.Drawing.Point(9, 10)
        Me.MainTabControl.Margin = New System.Windows.Forms.Padding(2)
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(782, 567)
        Me.MainTabControl.TabIndex = 0
        '
        'Bitmap_Merging
        '
        Me.Bitmap_Merging.Controls.Add(Me.Label3)
        Me.Bitmap_Merging.Controls.Add(Me.Label2)
        Me.Bitmap_Merging.Controls.Add(Me.Label1)
        Me.Bitmap_Merging.Controls.Add(Me.Button2)
        Me.Bitmap_Merging.Controls.Add(Me.Button1)
        Me.Bitmap_Merging.Controls.Add(Me.txtBitmapFile2)
        Me.Bitmap_Merging.Controls.Add(Me.txtBitmapFile1)
        Me.Bitmap_Merging.Controls.Add(Me.cmdSplit)
        Me.Bitmap_Merging.Controls.Add(Me.LabelBitmapMerging)
        Me.Bitmap_Merging.Controls.Add(Me.ScrollablePictureBox1)
        Me.Bitmap_Merging.Controls.Add(Me.FrameList2)
        Me.Bitmap_Merging.Controls.Add(Me.FrameList1)
        Me.Bitmap_Merging.Location = New System.Drawing.Point(4, 22)
        Me.Bitmap_Merging.Name = "Bitmap_Merging"
        Me.Bitmap_Merging.Padding = New System.Windows.Forms.Padding(3)
        Me.Bitmap_Merging.Size = New System.Drawing.Size(774, 541)
        Me.Bitmap_Merging.TabIndex = 2
        Me.Bitmap_Merging.Text = "Bitmap merging"
        Me.Bitmap_Merging.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 293)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Preview"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 165)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Font2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Font1"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(307, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(115, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtBitmapFile2
        '
        Me.txtBitmapFile2.Location = New System.Drawing.Point(201, 5)
        Me.txtBitmapFile2.Name = "txtBitmapFile2"
        Me.txtBitmapFile2.Size = New System.Drawing.Size(100, 20)
        Me.txtBitmapFile2.TabIndex = 12
        '
        'txtBitmapFile1
        '
        Me.txtBitmapFile1.Location = New System.Drawing.Point(9, 6)
        Me.txtBitmapFile1.Name = "txtBitmapFile1"
        Me.txtBitmapFile1.Size = New System.Drawing.Size(100, 20)
        Me.txtBitmapFile1.TabIndex = 11
        '
        'cmdSplit
        '
        Me.cmdSplit.Location = New System.Drawing.Point(388, 3)
        Me.cmdSplit.Name = "cmdSplit"
        Me.cmdSplit.Size = New System.Drawing.Size(75, 23)
        Me.cmdSplit.TabIndex = 10
        Me.cmdSplit.Text = "split"
        Me.cmdSplit.UseVisualStyleBackColor = True
        '
        'LabelBitmapMerging
        '
        Me.LabelBitmapMerging.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelBitmapMerging.AutoSize = True
        Me.LabelBitmapMerging.Location = New System.Drawing.Point(551, 23)
        Me.LabelBitmapMerging.Name = "LabelBitmapMerging"
        Me.LabelBitmapMerging.Size = New System.Drawing.Size(162, 26)
        Me.LabelBitmapMerging.TabIndex = 9
        Me.LabelBitmapMerging.Text = "Here you can merge two bitmaps" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "you have previously saved."
        '
        'ScrollablePictureBox1
        '
        Me.ScrollablePictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScrollablePictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ScrollablePictureBox1.Image = Nothing
        Me.ScrollablePictureBox1.Location = New System.Drawing.Point(11, 312)
        Me.ScrollablePictureBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.ScrollablePictureBox1.Name = "ScrollablePictureBox1"
        Me.ScrollablePictureBox1.Size = New System.Drawing.Size(751, 196)
        Me.ScrollablePictureBox1.TabIndex = 20
        Me.ScrollablePictureBox1.TabStop = False
        Me.ScrollablePictureBox1.Zoom = 1
        '
        'FrameList2
        '
        Me.FrameList2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameList2.CheckOnClick = True
        Me.FrameList2.ColumnWidth = 250
        Me.FrameList2.DataBindings.Add(New System.Windows.Forms.Binding("Size", Me.FrameList1, "Size", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.FrameList2.FormattingEnabled = True
        Me.FrameList2.Location = New System.Drawing.Point(11, 184)
        Me.FrameList2.MultiColumn = True
        Me.FrameList2.Name = "FrameList2"
        Me.FrameList2.Size = New System.Drawing.Size(751, 94)
        Me.FrameList2.TabIndex = 17
        '
        'FrameList1
        '
        Me.FrameList1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameList1.CheckOnClick = True
        Me.FrameList1.ColumnWidth = 250
        Me.FrameList1.FormattingEnabled = True
        Me.FrameList1.Location = New System.Drawing.Point(11, 56)
        Me.FrameList1.MultiColumn = True
        Me.FrameList1.Name = "FrameList1"
        Me.FrameList1.Size = New System.Drawing.Size(751, 94)
        Me.FrameList1.TabIndex = 15
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 584)
        Me.Controls.Add(Me.MainTabControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "MainForm"
        Me.Text = "IEC font designer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.IEC_Generator.ResumeLayout(False)
        Me.IEC_Generator.PerformLayout()
        Me.groupBitmap.ResumeLayout(False)
        Me.groupBitmap.PerformLayout()
        Me.Bitmap_Generator.ResumeLayout(False)
        Me.Bitmap_Generator.PerformLayout()
        Me.groupFont.ResumeLayout(False)
        Me.groupFont.PerformLayout()
        CType(Me.CellH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabControl.ResumeLayout(False)
        Me.Bitmap_Merging.ResumeLayout(False)
        Me.Bitmap_Merging.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents IEC_Generator As System.Windows.Forms.TabPage
    Friend WithEvents cmdCopy As System.Windows.Forms.Button
    Friend WithEvents cmdParseInternally As System.Windows.Forms.Button
    Friend WithEvents LabelSourceBitmap As System.Windows.Forms.Label
    Friend WithEvents txtOut As System.Windows.Forms.TextBox
    Friend WithEvents txtBitmapFile As System.Windows.Forms.TextBox
    Friend WithEvents cmdOpenFile As System.Windows.Forms.Button
    Friend WithEvents Bitmap_Generator As System.Windows.Forms.TabPage
    Friend WithEvents groupFont As System.Windows.Forms.GroupBox
    Friend WithEvents LabelCellSize As System.Windows.Forms.Label
    Friend WithEvents LabelFontname As System.Windows.Forms.Label
    Friend WithEvents fontSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents comboFontName As IECFontDesigner.FontComboBox
    Friend WithEvents LabelSize As System.Windows.Forms.Label
    Friend WithEvents chkBold As System.Windows.Forms.CheckBox
    Friend WithEvents chkItalic As System.Windows.Forms.CheckBox
    Friend WithEvents chkUnderline As System.Windows.Forms.CheckBox
    Friend WithEvents chkDrawAllChars As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDeselectAll As System.Windows.Forms.Button
    Friend WithEvents cmdSelectAll As System.Windows.Forms.Button
    Friend WithEvents LabelPreview As System.Windows.Forms.Label
    Friend WithEvents LabelSubsets As System.Windows.Forms.Label
    Friend WithEvents cmdSaveBmp As System.Windows.Forms.Button
    Friend WithEvents PictureBoxPreview As IECFontDesigner.ScrollablePictureBox
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents cmdSavePlf As System.Windows.Forms.Button
    Friend WithEvents LabelIECGenerator As System.Windows.Forms.Label
    Friend WithEvents groupBitmap As System.Windows.Forms.GroupBox
    Friend WithEvents Bitmap_Merging As System.Windows.Forms.TabPage
    Friend WithEvents LabelBitmapMerging As System.Windows.Forms.Label
    Friend WithEvents cmdSplit As System.Windows.Forms.Button
    Friend WithEvents txtBitmapFile2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBitmapFile1 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FrameList1 As IECFontDesigner.CheckedSubsetListBox
    Friend WithEvents FrameList2 As IECFontDesigner.CheckedSubsetListBox
    Friend WithEvents SubsetsList As IECFontDesigner.CheckedSubsetListBox
    Friend WithEvents ScrollablePictureBox1 As IECFontDesigner.ScrollablePictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkProportional As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CellH As System.Windows.Forms.NumericUpDown
    Friend WithEvents CellW As System.Windows.Forms.TextBox
    Friend WithEvents chkManualVertAlign As System.Windows.Forms.CheckBox
    Friend WithEvents txtVertMargin As System.Windows.Forms.TextBox
    Friend WithEvents LabelBitmapGenerator As System.Windows.Forms.Label
    Friend WithEvents chkEmbeddedMap As System.Windows.Forms.CheckBox

End Class
