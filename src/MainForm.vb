' Drives a Windows form that renders an installed font into a character bitmap, parses such a
' bitmap into font text for .plf files, and splits saved bitmaps into frames. Control handlers
' write into the shared GeneratorInfo in genInfo and then call GenerateBitmap. GenerateBitmap
' stops the worker in thr, disposes the old preview and starts FontRenderer on a new thread, whose
' bitmap comes back through Invoke into the preview box. Parsing takes the same path through
' BitmapParser into the output text box. A saved bitmap has a same-named XML file holding its
' GeneratorInfo, which opening and splitting read back, so the two files belong together.
Imports System
Imports System.IO
Imports System.Text
Imports System.Collections.Specialized
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Xml.Serialization
Imports System.Threading
Imports System.Windows.Forms

Public Partial Class MainForm

  ''' <summary>
  ''' BitmapParser whose GenInfo also gives the name of the saved .plf file, so that name follows
  ''' the settings held by the parser rather than genInfo.
  ''' </summary>
  Private parser As New BitmapParser
  Private renderer As New FontRenderer
  Private splitter As New BitmapSplitter
  ''' <summary>
  ''' Current generator settings, edited by the control handlers; the font in FntInfo belongs to it
  ''' and is disposed when replaced, and opening a bitmap swaps the whole object for one read from
  ''' XML.
  ''' </summary>
  Private genInfo As New GeneratorInfo
  ''' <summary>
  ''' Holds the current worker, render or parse, so that StopWorker can end either before shared
  ''' state changes.
  ''' </summary>
  Private thr As Thread

  Private Const DrawingSquareTestProp As Integer = 10

  Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    ' Copies the user settings of the previous application version into this one, then clears the
    ' flag so the copy is done only after an upgrade.
    If My.Settings.UpgradeRequired Then
      My.Settings.Upgrade()
      My.Settings.UpgradeRequired = False
    End If

    ' ToString(3) keeps major, minor and build, giving a title ending such as " - v. 1.4.2".
    Me.Text &= " - v. " & My.Application.Info.Version.ToString(3)

    ' Selecting a stored font inside InitFontNames raises SelectedIndexChanged, so the first
    ' UpdateFont and render already run from here.
    InitFontNames()
    txtVertMargin.Enabled = False
  End Sub

  Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    ' A form closed with no font selected stores -1, which InitFontNames passes back as
    ' SelectedIndex and so selects none.
    My.Settings.FontName = comboFontName.SelectedIndex
  End Sub

#Region "Bitmap generator"
  Private Sub InitFontNames()
    comboFontName.BeginUpdate()
    comboFontName.Items.Clear()

    Dim fnt As Font
    ' Families with neither Regular nor Italic, such as bold-only ones, are left out, because
    ' UpdateFont builds its base style from those two.
    For Each ff As FontFamily In FontFamily.Families
      If ff.IsStyleAvailable(FontStyle.Regular) Then
        fnt = New Font(ff.Name, Me.Font.Size, FontStyle.Regular)
        comboFontName.Items.Add(fnt.Name)
        fnt.Dispose()
      ElseIf ff.IsStyleAvailable(FontStyle.Italic) Then
        fnt = New Font(ff.Name, Me.Font.Size, FontStyle.Italic)
        comboFontName.Items.Add(fnt.Name)
        fnt.Dispose()
      End If
    Next

    ' Sorting is turned on after the items are filled, so the stored setting is an index into the
    ' sorted list. It refers to the same font only while the installed fonts stay the same, and
    ' an index past the end, after fonts were removed, selects none.
    comboFontName.Sorted = True
    If My.Settings.FontName < comboFontName.Items.Count Then comboFontName.SelectedIndex = My.Settings.FontName
    comboFontName.EndUpdate()
  End Sub

  Private Sub FontStyleChanged(ByVal sender As Object, ByVal e As EventArgs) _
  Handles chkBold.CheckedChanged, chkItalic.CheckedChanged, _
          chkUnderline.CheckedChanged, fontSize.ValueChanged, _
          comboFontName.SelectedIndexChanged
    ' UpdateFont(True) reloads the subset list for the new font before the render, and
    ' GenerateBitmap reads the checked subsets from that list.
    UpdateFont(True)
    GenerateBitmap()
  End Sub

  Private Sub SelectedSubsets_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SubsetsList.SelectedIndexChanged
    GenerateBitmap()
  End Sub

  Private Sub SelectedSubsets_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles SubsetsList.DoubleClick
    ' A check toggled on an item that is already selected raises no SelectedIndexChanged, so the
    ' double click also re-renders.
    GenerateBitmap()
  End Sub

  Private Sub cmdSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
    For i As Integer = 0 To SubsetsList.Items.Count - 1
      SubsetsList.SetItemCheckState(i, System.Windows.Forms.CheckState.Checked)
    Next
    ' One render after all items are checked, rather than one per item.
    GenerateBitmap()
  End Sub

  Private Sub cmdDeselectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeselectAll.Click
    For i As Integer = 0 To SubsetsList.Items.Count - 1
      SubsetsList.SetItemCheckState(i, System.Windows.Forms.CheckState.Unchecked)
    Next
    GenerateBitmap()
  End Sub

  Private Sub FillSubsetsList(ByVal subsetsCollection As SubsetCollection)
    SubsetsList.BeginUpdate()
    Dim checkedSubsets As New StringCollection

    ' Checked subsets are remembered by Description, so after a font change a subset with the same
    ' description stays checked.
    For Each item As Integer In SubsetsList.CheckedIndices
      checkedSubsets.Add(DirectCast(SubsetsList.Items(item), UnicodeSubset).Description)
    Next

    SubsetsList.Items.Clear()
    ' Items are added in the order of subsetsCollection, which keeps each checked index equal to
    ' the index into FntInfo.Subsets that GenerateBitmap relies on.
    For j As Integer = 0 To subsetsCollection.Count - 1
      If checkedSubsets.Contains(subsetsCollection(j).Description) Then
        SubsetsList.Items.Add(subsetsCollection(j), True)
      Else
        SubsetsList.Items.Add(subsetsCollection(j), False)
      End If
    Next
    SubsetsList.EndUpdate()

    checkedSubsets.Clear()
    checkedSubsets = Nothing
  End Sub

  Private Sub cmdSaveBmp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveBmp.Click
    If PictureBoxPreview.Image Is Nothing Then
      MsgBox(My.Resources.BitmapIsNothing, MsgBoxStyle.Critical)
      Return
    End If
    Dim saveFileDialog As New SaveFileDialog
    With saveFileDialog
      .FileName = genInfo.FntInfo.Fontname & ".bmp"
      .DefaultExt = ".bmp"
      .Filter = "Bitmap files (*.bmp)|*.bmp|All files|*.*"
      .AddExtension = True
      If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

      PictureBoxPreview.Image.Save(.FileName, Imaging.ImageFormat.Bmp)

      ' The BMP and the XML share one base name, e.g. Arial.bmp and Arial.xml; cmdOpenFile_Click
      ' and cmdSplit_Click find the settings only by that name.
      Dim xmlName As String = Path.ChangeExtension(.FileName, "xml")
      Call GenericXMLSerializer.SaveToXML(Of GeneratorInfo)(genInfo, xmlName, Nothing)
    End With
  End Sub

  Private Sub ShowUnmanagedChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles chkDrawAllChars.CheckedChanged
    genInfo.DrawUnmanagedChars = chkDrawAllChars.Checked
    GenerateBitmap()
  End Sub

#End Region

#Region "IEC generator"
  Private Sub cmdCopy_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdCopy.Click
    Clipboard.SetText(txtOut.Text)
  End Sub

  Private Sub cmdSavePlf_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdSavePlf.Click
    Dim saveFileDialog As New SaveFileDialog
    Dim fname As String

    If txtOut.Text = String.Empty Then
      MsgBox(My.Resources.IECIsNothing, MsgBoxStyle.Critical)
      Exit Sub
    End If

    With parser.GenInfo
      ' Spaces are removed from the font name and the width is NominalCharWidth, so "Courier New"
      ' with width 8 and height 16 gives CourierNew_8x16.plf.
      fname = String.Format("{0}_{1}x{2}.plf", .FntInfo.Fontname.Replace(" ", ""), .NominalCharWidth, .CellSize.Height)
    End With

    With saveFileDialog
      .FileName = fname
      .DefaultExt = ".plf"
      .Filter = "Font file (*.plf)|*.plf"
      .AddExtension = True
      If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

      ' Encoding.Unicode writes UTF-16 little-endian text with a byte order mark.
      IO.File.WriteAllText(.FileName, txtOut.Text, System.Text.Encoding.Unicode)
    End With
  End Sub

#End Region

  ''' <summary>
  ''' Cancelling the dialog returns an empty string; cmdOpenFile_Click treats that as a cancel,
  ''' while Button1_Click and Button2_Click write it into their path boxes.
  ''' </summary>
  Private Function BrowseImage(ByVal initialDirectory As String) As String
    Return BrowseImage(initialDirectory, "Bitmap files (*.bmp)|*.bmp|All files|*.*", False, True)
  End Function

  Private Function BrowseImage(ByVal initialDirectory As String, ByVal filter As String, _
  ByVal multiselect As Boolean, ByVal checkFileExists As Boolean) As String

    Dim openFileDialog As New OpenFileDialog
    With openFileDialog
      .InitialDirectory = initialDirectory
      .Filter = filter
      .Multiselect = multiselect
      .CheckFileExists = checkFileExists
      If .ShowDialog <> Windows.Forms.DialogResult.OK _
        Then Return String.Empty Else Return .FileName
    End With
  End Function

  Private Sub UpdateFont(ByVal reloadUnicodeSubsets As Boolean)
      Dim familyName As String = String.Empty
      Dim fnt As Font
      familyName = comboFontName.SelectedItem
      If String.IsNullOrEmpty(familyName) Then Exit Sub

      Dim style As FontStyle
      ' Regular is preferred as base style; a family with only Italic gets Italic forced on and
      ' the check box locked, and a family with neither leaves the current font in place.
      Using fam As New FontFamily(familyName)
          If fam.IsStyleAvailable(FontStyle.Regular) Then
              style = FontStyle.Regular
              chkItalic.Enabled = True
          ElseIf fam.IsStyleAvailable(FontStyle.Italic) Then
              chkItalic.Enabled = False
              ' Checking the box raises CheckedChanged, which re-enters this method through
              ' FontStyleChanged before this call goes on.
              If Not chkItalic.Checked Then chkItalic.Checked = True
              style = FontStyle.Italic
          Else : Exit Sub
          End If
      End Using

      If chkBold.Checked Then style = style Or FontStyle.Bold
      If chkItalic.Checked Then style = style Or FontStyle.Italic
      If chkUnderline.Checked Then style = style Or FontStyle.Underline
      ' GraphicsUnit.Pixel makes the fontSize value a height in pixels rather than points.
      fnt = New Font(familyName, CType(fontSize.Value, Single), style, GraphicsUnit.Pixel)

      ' genInfo owns the font, so the old one is disposed before it is replaced, once a render or
      ' parse that still uses it has stopped.
      With genInfo.FntInfo
          If Not .Font Is Nothing Then
              StopWorker()
              .Font.Dispose()
              .Font = Nothing
          End If
          .Font = fnt
          If reloadUnicodeSubsets Then FillSubsetsList(.Subsets)
      End With
      ' Setting chkProportional.Checked raises its handler when the value changes, which copies it
      ' into genInfo.Proportional and re-renders.
      Dim proportional As Boolean = CheckIfProportional(fnt)
      chkProportional.Enabled = proportional
      chkProportional.Checked = proportional

      ' Set default parameters
      Dim measure As New CCharMeasure(genInfo.FntInfo.Font)
      ' The width of "0" becomes the default nominal width; writing CellW raises
      ' CellW_TextChanged, which stores it in genInfo and renders.
      CellW.Text = measure.GetCharSize("0").Width
  End Sub

  ''' <summary>
  ''' Measures genInfo's font, which UpdateFont has just set to fnt; a font where "i" measures 4 and
  ''' "w" 10 pixels counts as proportional, one where both measure 7 does not.
  ''' </summary>
  Private Function CheckIfProportional(ByVal fnt As Font)
    Dim measure As New CCharMeasure(genInfo.FntInfo.Font)
    Dim iWidth As Integer = measure.GetCharSize("i").Width
    Dim wWidth As Integer = measure.GetCharSize("w").Width
    Return (wWidth <> iWidth)
  End Function

  ''' <summary>
  ''' Walks each inclusive low..high range of every selected subset and returns the widest measured
  ''' glyph; with no subset selected it returns 0.
  ''' </summary>
  Private Function GetLargestChar() As Integer
    Dim measure As New CCharMeasure(genInfo.FntInfo.Font)
    GetLargestChar = 0
    Dim currentWidth As Integer
    For Each subset As UnicodeSubset In genInfo.SelectedSubsets
      For i As Integer = 0 To subset.CharSet.Count - 1
        With subset.CharSet.Item(i)
          For j As Integer = .low To .high
            currentWidth = measure.GetCharSize(ChrW(j)).Width
            If currentWidth > GetLargestChar Then GetLargestChar = currentWidth
          Next
        End With
      Next
    Next

  End Function

  ''' <summary>
  ''' Aborts the render or parse in thr, also one still waiting for the UI thread, and waits for it
  ''' to end, so that the font and image it uses can be released.
  ''' </summary>
  Private Sub StopWorker()
    If thr IsNot Nothing AndAlso thr.IsAlive Then thr.Abort() : thr.Join()
  End Sub

  Private Sub GenerateBitmap()
    ' Renders and parses share thr, so starting here aborts any unfinished parse as well as an
    ' earlier render, and waits for it to end before the image that a parse reads is disposed. A
    ' render still waiting for the UI thread to take its bitmap is aborted too, or it would clear
    ' the callback of the render started here.
    StopWorker()

    If Not PictureBoxPreview.Image Is Nothing Then
      PictureBoxPreview.Image.Dispose()
      PictureBoxPreview.Image = Nothing
    End If

    genInfo.SelectedSubsets.Clear()
    For Each index As Integer In SubsetsList.CheckedIndices
      genInfo.SelectedSubsets.Add(genInfo.FntInfo.Subsets(index))
    Next

    ' Proportional cells get the widest selected glyph, e.g. widths from 3 to 11 give a cell width
    ' of 11, and a result of 0 keeps the previous width; fixed cells use NominalCharWidth from
    ' CellW.
    If genInfo.Proportional Then
      Dim lc As Integer = GetLargestChar()
      If lc > 0 Then genInfo.CellSize.Width = lc
    Else
      genInfo.CellSize.Width = genInfo.NominalCharWidth
    End If

    ' The returned thread is kept in thr so that the next StopWorker can end it; the callback may
    ' run on that worker thread, hence SetBitmap_ThreadSafe.
    thr = renderer.RenderFontAsync(genInfo, AddressOf GenerateBitmapCompleted)
  End Sub

  Delegate Sub SetBitmap_Delegate(ByVal spb As ScrollablePictureBox, ByVal bmp As Bitmap)
  Private Sub GenerateBitmapCompleted(ByVal bmp As Bitmap)
    SetBitmap_ThreadSafe(PictureBoxPreview, bmp)
  End Sub

  Private Sub SetBitmap_ThreadSafe(ByVal spb As ScrollablePictureBox, _
  ByVal bmp As Bitmap)
    ' From a worker thread, Invoke runs this same method on the UI thread and blocks the worker
    ' until the image is set; the preview box then keeps the bitmap until GenerateBitmap or
    ' cmdOpenFile_Click disposes it.
    If spb.InvokeRequired Then
      Dim d As New SetBitmap_Delegate(AddressOf SetBitmap_ThreadSafe)
      Me.Invoke(d, New Object() {spb, bmp})
    Else
      spb.Image = bmp
    End If

  End Sub

  Private Sub cmdOpenFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpenFile.Click
    Dim filename As String = BrowseImage(txtBitmapFile.Text)
    If filename = "" Then Exit Sub
    ' The previous image is released once no render or parse uses it. A copy of the file is shown,
    ' so that the file itself is not held open.
    StopWorker()
    If PictureBoxPreview.Image IsNot Nothing Then PictureBoxPreview.Image.Dispose()
    Using fileBmp As New Bitmap(filename)
      PictureBoxPreview.Image = New Bitmap(fileBmp)
    End Using
    Dim xmlName As String = Path.ChangeExtension(filename, "xml")
    If IO.File.Exists(xmlName) Then
      txtOut.Text = String.Empty
      ' This replaces all current generator settings with the loaded ones, and releases their font.
      If genInfo.FntInfo.Font IsNot Nothing Then genInfo.FntInfo.Font.Dispose()
      genInfo = GenericXMLSerializer.LoadFromXML(Of GeneratorInfo)(xmlName, Nothing)
      ' The loaded settings carry the font name, size and style, from which the font is rebuilt in
      ' pixel units as UpdateFont does.
      genInfo.FntInfo.Font = New Font(genInfo.FntInfo.Fontname, genInfo.FntInfo.FontSize, _
                                   genInfo.FntInfo.FontStyle, GraphicsUnit.Pixel)
      ' Parses the opened bitmap with the settings just loaded; without an XML file the bitmap is
      ' shown but genInfo keeps its current settings.
      GenerateIEC()
    Else
      MsgBox(String.Format(My.Resources.MissingXMLFile, xmlName), MsgBoxStyle.Critical)
    End If

  End Sub

  Private Sub cmdParseInternally_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdParseInternally.Click
    If PictureBoxPreview.Image Is Nothing Then MsgBox(My.Resources.BitmapIsNothing, MsgBoxStyle.Critical) : Exit Sub
    txtOut.Text = String.Empty
    ' Parses whatever the preview shows, rendered or opened, with the current genInfo; the text
    ' reaches txtOut through GenerateIECCompleted.
    thr = parser.ParseBitmapAsync(DirectCast(PictureBoxPreview.Image, Bitmap), genInfo, _
                          AddressOf GenerateIECCompleted)
  End Sub

  Private Sub GenerateIEC()
    If thr IsNot Nothing AndAlso thr.ThreadState = ThreadState.Running Then thr.Abort()

    ' Clears old output so that nothing stale shows while the parse runs.
    If Not String.IsNullOrEmpty(txtOut.Text) Then txtOut.Text = String.Empty
    thr = parser.ParseBitmapAsync(DirectCast(PictureBoxPreview.Image, Bitmap), _
                          genInfo, AddressOf GenerateIECCompleted)
  End Sub

  Delegate Sub SetText_Delegate(ByVal tb As TextBox, ByVal Text As String)
  Private Sub GenerateIECCompleted(ByVal text As String)
    SetText_ThreadSafe(txtOut, text)
  End Sub

  Private Sub SetText_ThreadSafe(ByVal tb As TextBox, ByVal Text As String)
    ' Same pattern as SetBitmap_ThreadSafe: a worker thread hands the call to the UI thread and
    ' waits until the text is set.
    If tb.InvokeRequired Then
      Dim d As New SetText_Delegate(AddressOf SetText_ThreadSafe)
      Me.Invoke(d, New Object() {tb, Text})
    Else
      tb.Text = Text
    End If
  End Sub

  Private Sub cmdSplit_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdSplit.Click
    Dim bmp1 As New Bitmap(txtBitmapFile1.Text)
    Dim bmp2 As New Bitmap(txtBitmapFile2.Text)
    Dim xmlFn1 As String = Path.ChangeExtension(txtBitmapFile1.Text, "xml")
    Dim xmlFn2 As String = Path.ChangeExtension(txtBitmapFile2.Text, "xml")
    Dim genInfo1 As GeneratorInfo
    Dim genInfo2 As GeneratorInfo

    ' Each bitmap needs its XML settings; when one is missing, both bitmaps are released before
    ' leaving.
    If IO.File.Exists(xmlFn1) Then
      genInfo1 = GenericXMLSerializer.LoadFromXML(Of GeneratorInfo)(xmlFn1, Nothing)
    Else
      MsgBox(String.Format(My.Resources.MissingXMLFile, xmlFn1), MsgBoxStyle.Critical)
      bmp1.Dispose() : bmp2.Dispose()
      Exit Sub
    End If

    If IO.File.Exists(xmlFn2) Then
      genInfo2 = GenericXMLSerializer.LoadFromXML(Of GeneratorInfo)(xmlFn2, Nothing)
    Else
      MsgBox(String.Format(My.Resources.MissingXMLFile, xmlFn2), MsgBoxStyle.Critical)
      bmp1.Dispose() : bmp2.Dispose()
      Exit Sub
    End If

    Dim fList1 As FrameCollection = BitmapSplitter.Split(bmp1, genInfo1)
    Dim fList2 As FrameCollection = BitmapSplitter.Split(bmp2, genInfo2)
    bmp1.Dispose() : bmp2.Dispose()
    ' Split has already shown why a bitmap could not be cut.
    If fList1 Is Nothing OrElse fList2 Is Nothing Then Exit Sub

    FrameList1.Items.Clear()
    ' Each list shows the subsets recorded in the settings of its own frame collection.
    For i As Integer = 0 To fList1._genInfo.SelectedSubsets.Count - 1
      FrameList1.Items.Add(fList1._genInfo.SelectedSubsets.Item(i))
    Next

    FrameList2.Items.Clear()
    For i As Integer = 0 To fList2._genInfo.SelectedSubsets.Count - 1
      FrameList2.Items.Add(fList2._genInfo.SelectedSubsets.Item(i))
    Next
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Button1.Click
    txtBitmapFile1.Text = BrowseImage(txtBitmapFile1.Text)
  End Sub

  Private Sub Button2_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Button2.Click
    txtBitmapFile2.Text = BrowseImage(txtBitmapFile2.Text)
  End Sub

  Private Sub CellW_TextChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles CellW.TextChanged
    ' An emptied box, as while typing a new width, is ignored so the last valid width stays in
    ' effect.
    If CellW.Text = "" Then Exit Sub
    Dim intW As Integer, intH As Integer
    Dim w As String = CellW.Text
    Dim h As String = CellH.Value
    ' Both values must parse; a width such as "1a" leaves genInfo and the preview unchanged.
    If Int32.TryParse(w, intW) AndAlso Int32.TryParse(h, intH) Then
      genInfo.NominalCharWidth = intW
      genInfo.CellSize.Height = intH
      GenerateBitmap()
    End If
  End Sub

  Private Sub CellH_ValueChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles CellH.ValueChanged
    Dim intW, intH As Integer
    Dim w As String = CellW.Text
    Dim h As String = CellH.Value
    If Int32.TryParse(w, intW) AndAlso Int32.TryParse(h, intH) Then
      ' Heights must be multiples of 8: 16 or 24 are applied and rendered, while 20 (20 Mod 8 = 4)
      ' only shows a message and leaves the previous height in genInfo.
      If intH Mod 8 = 0 Then
        genInfo.NominalCharWidth = intW
        genInfo.CellSize.Height = intH
        GenerateBitmap()
      Else
        MsgBox(My.Resources.InvalidCellHeight, MsgBoxStyle.Critical)
      End If
    End If
  End Sub

  Private Sub chkManualVertAlign_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkManualVertAlign.CheckedChanged
    txtVertMargin.Enabled = chkManualVertAlign.Checked
    genInfo.ManualVertAlign = chkManualVertAlign.Checked
    ' Val reads leading digits, so "3px" gives 3 and text starting with no number gives 0; the
    ' margin is stored even when manual alignment is off.
    genInfo.VertMargin = Val(txtVertMargin.Text)
    GenerateBitmap()
  End Sub

  Private Sub txtVertMargin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVertMargin.TextChanged
    genInfo.VertMargin = Val(txtVertMargin.Text)
    ' Each keystroke in the box starts a new render.
    GenerateBitmap()
  End Sub

  Private Sub chkProportional_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProportional.CheckedChanged
    ' UpdateFont also sets this box to match the font on each font change, which reaches genInfo
    ' through this handler.
    genInfo.Proportional = chkProportional.Checked
    GenerateBitmap()
  End Sub

  Private Sub chkEmbeddedMap_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEmbeddedMap.CheckedChanged
    genInfo.EmbeddedMap = chkEmbeddedMap.Checked
    GenerateBitmap()
  End Sub
End Class
