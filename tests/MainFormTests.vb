Imports IECFontDesigner

''' <summary>
''' The jobs that run through MainForm's own handlers, driven through its controls as a user
''' would. File dialogs are answered by a timer, as a user would type a path and press Save.
''' </summary>
Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a fresh form and its own
    ''' temporary folder.
    ''' </summary>
    Private ReadOnly _form As New MainForm
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "iecfd_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' Showing the form creates its handles, so its load code and handlers run. Settle then
        ' lets that start-up work finish.
        Directory.CreateDirectory(_dir)
        _form.Show()
        Settle()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Pending renders and parses are let in before closing, so they call back into a form that
        ' still exists.
        Settle()
        _form.Close()
        _form.Dispose()
    End Sub

    ''' <summary>Lets the renders and parses that the last action started call back.</summary>
    Private Shared Sub Pump(done As Func(Of Boolean), Optional ms As Integer = 5000)
        Dim sw = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop Until done() OrElse sw.ElapsedMilliseconds > ms
    End Sub

    Private Shared Sub Settle()
        ' A condition that is never true makes Pump simply run messages for a fixed 400 ms.
        Pump(Function() False, 400)
    End Sub

    Private Function Find(Of T As Control)(name As String) As T
        ' The search goes through all nested controls and takes the first match. A wrong name
        ' throws, because the array is empty.
        Return DirectCast(_form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Brings the button's tab to the front and clicks it.</summary>
    Private Sub Click(name As String, Optional settles As Boolean = True)
        Dim button = Find(Of Button)(name)
        Dim page As Control = button.Parent
        ' The button may sit in panels inside a tab page, so the loop climbs to the page. It
        ' throws if the button has no page above it.
        While Not TypeOf page Is TabPage
            page = page.Parent
        End While
        ' PerformClick does nothing for a button that cannot be selected, and a button on a hidden
        ' tab cannot be, so its tab is shown first.
        DirectCast(page.Parent, TabControl).SelectedTab = DirectCast(page, TabPage)
        button.PerformClick()
        ' Passing settles = False leaves the started job running, so a test can act while it is
        ' still under way.
        If settles Then Settle()
    End Sub

    ''' <summary>Clicks the button and answers its file dialog with a file of this folder.</summary>
    Private Function ClickAndAnswer(name As String, fileName As Func(Of String, String)) As String
        Dim offered As String = Nothing
        ' The click opens a modal dialog and does not return until the dialog closes. This timer
        ' still ticks inside the dialog's own message loop, and that is where the dialog is
        ' answered.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   ' The test relies on the file dialog being the only open form
                                   ' besides the main one.
                                   For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(o) o IsNot _form).ToList()
                                       ' The timer is stopped first so that no second tick tries
                                       ' to answer the same dialog again.
                                       timer.Stop()
                                       ' The focused combo box is taken as the file name box. Its
                                       ' text is the name the program offered, which is recorded
                                       ' before the full path in the test folder is written over
                                       ' it.
                                       Dim box = dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.Focused)
                                       offered = box.Text
                                       box.Text = Path.Combine(_dir, fileName(offered))
                                       dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                                   Next
                               End Sub
        timer.Start()
        ' Click returns only after the dialog has been answered and the form has settled.
        Click(name)
        timer.Dispose()
        ' The return value is the name offered before it was replaced, or Nothing if no dialog
        ' appeared.
        Return offered
    End Function

    Private Sub ChooseFont(name As String)
        Find(Of ComboBox)("comboFontName").SelectedItem = name
        Settle()
    End Sub

    Private Sub CheckSubset(description As String)
        Dim list = Find(Of CheckedListBox)("SubsetsList")
        ' FindIndex gives -1 for a missing description, and SetItemChecked then throws.
        Dim index = list.Items.Cast(Of Object)().ToList().FindIndex(Function(s) s.ToString() = description)
        list.SetItemChecked(index, True)
        list.SelectedIndex = index
        Dim preview = Find(Of ScrollablePictureBox)("PictureBoxPreview")
        ' Checking a subset starts a render. This waits up to five seconds for the preview image
        ' to appear.
        Pump(Function() preview.Image IsNot Nothing)
    End Sub

    Private Function IecText() As String
        Dim txt = Find(Of TextBox)("txtOut")
        ' The parse fills the text box from its callback, so this waits until the text is
        ' non-empty.
        Pump(Function() txt.Text <> "")
        Return txt.Text
    End Function

    <Fact>
    Public Sub StartListsTheFontsAndRestoresTheLastOne()
        ' Only the first three parts of the assembly version appear in the title.
        Assert.Equal("IEC font designer - v. " & GetType(MainForm).Assembly.GetName().Version.ToString(3), _form.Text)
        Dim combo = Find(Of ComboBox)("comboFontName")
        Assert.Contains("DejaVu Sans Mono", combo.Items.Cast(Of String)())
        ChooseFont("DejaVu Sans Mono")
        Dim chosen = combo.SelectedIndex
        ' Closing the form is expected to save the chosen index, because the next form must come
        ' up with the same index.
        _form.Close()

        Using again As New MainForm
            again.Show()
            Settle()
            Assert.Equal(chosen, DirectCast(again.Controls.Find("comboFontName", True)(0), ComboBox).SelectedIndex)
            again.Close()
        End Using

        ' After fonts were removed, the saved index can lie past the end of the list: none is chosen.
        Dim settings = DirectCast(GetType(MainForm).Assembly.GetType("IECFontDesigner.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        ' This is one past the last valid index, as if fonts had been removed since the last run.
        settings("FontName") = combo.Items.Count
        Dim errors As New List(Of Exception)
        ' Exceptions raised on the UI thread during start-up are collected here instead of being
        ' shown. The handler is removed before the assertions so it does not leak into other
        ' tests.
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(o, e) errors.Add(e.Exception)
        AddHandler Application.ThreadException, onError
        Using again As New MainForm
            again.Show()
            Settle()
            RemoveHandler Application.ThreadException, onError
            Assert.Empty(errors)
            Assert.Equal(-1, DirectCast(again.Controls.Find("comboFontName", True)(0), ComboBox).SelectedIndex)
            again.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAFontListsItsSubsetsAndKeepsTheCheckedOnes()
        ChooseFont("DejaVu Sans Mono")
        Dim list = Find(Of CheckedListBox)("SubsetsList")
        Assert.Equal("Basic Latin", list.Items(0).ToString())
        ' Only subsets the chosen font covers are listed.
        Assert.DoesNotContain("CJK Unified Ideographs", list.Items.Cast(Of Object)().Select(Function(s) s.ToString()))
        Assert.False(Find(Of CheckBox)("chkProportional").Checked)
        CheckSubset("Basic Latin")

        ChooseFont("DejaVu Sans")
        ' The checked subset is still checked after a font change that also sets the proportional
        ' box.
        Assert.Equal({"Basic Latin"}, list.CheckedItems.Cast(Of Object)().Select(Function(s) s.ToString()))
        Assert.True(Find(Of CheckBox)("chkProportional").Checked)
        ' The expected cell width is the width of "0" in the new font at the size shown in the
        ' form.
        Dim zero = New CCharMeasure(New Font("DejaVu Sans", Find(Of NumericUpDown)("fontSize").Value, FontStyle.Regular, GraphicsUnit.Pixel)).GetCharSize("0"c).Width
        Assert.Equal(zero.ToString(), Find(Of TextBox)("CellW").Text)
    End Sub

    <Fact>
    Public Sub CheckingASubsetRightAfterChoosingAFontDrawsItsRow()
        ' No Settle is done here, so the subset is checked while the work from choosing the font
        ' may still be pending.
        Find(Of ComboBox)("comboFontName").SelectedItem = "DejaVu Sans Mono"
        CheckSubset("Basic Latin")
        Dim preview = Find(Of ScrollablePictureBox)("PictureBoxPreview").Image
        Assert.NotNull(preview)
        ' Basic Latin is one row of 95 cells, each CellW wide, and 16 pixels high.
        Assert.Equal(New Size(95 * CInt(Find(Of TextBox)("CellW").Text), 16), preview.Size)
    End Sub

    <Fact>
    Public Sub SaveBitmapWritesTheBitmapAndItsSettings()
        ChooseFont("DejaVu Sans Mono")
        CheckSubset("Basic Latin")
        Dim preview = Find(Of ScrollablePictureBox)("PictureBoxPreview").Image

        ' The offered name is the font name with .bmp. Accepting it also writes the settings as an
        ' .xml file with the same base name, which is loaded below.
        Assert.Equal("DejaVu Sans Mono.bmp", ClickAndAnswer("cmdSaveBmp", Function(offered) offered))
        Using saved As New Bitmap(Path.Combine(_dir, "DejaVu Sans Mono.bmp"))
            Assert.Equal(preview.Size, saved.Size)
        End Using
        Dim settings = GenericXMLSerializer.LoadFromXML(Of GeneratorInfo)(Path.Combine(_dir, "DejaVu Sans Mono.xml"), Nothing)
        Assert.Equal("Basic Latin", settings.SelectedSubsets.Single().Description)
        ' With one subset in one row, the preview is exactly one cell high.
        Assert.Equal(preview.Height, settings.CellSize.Height)
    End Sub

    <Fact>
    Public Sub SavedBitmapGivesTheGeneratorsText()
        ChooseFont("DejaVu Sans Mono")
        CheckSubset("Basic Latin")
        Click("cmdParseInternally")
        Dim generated = IecText()
        Assert.Contains("VAR_GLOBAL", generated)
        ClickAndAnswer("cmdSaveBmp", Function(offered) "saved.bmp")

        ' Opening the saved bitmap is expected to parse it again with the settings saved beside it
        ' and give the same text as the internal parse.
        ClickAndAnswer("cmdOpenFile", Function(offered) "saved.bmp")
        Assert.Equal(generated, IecText())
    End Sub

    <Fact>
    Public Sub ChangingAFontOptionStopsTheParseStillRunning()
        ChooseFont("DejaVu Sans Mono")
        Dim preview = Find(Of ScrollablePictureBox)("PictureBoxPreview")
        ' Selecting every subset makes a long parse, and the click below does not settle, so the
        ' parse is still running when the bold option changes.
        Click("cmdSelectAll")
        Pump(Function() preview.Image IsNot Nothing)
        Click("cmdParseInternally", False)
        Find(Of CheckBox)("chkBold").Checked = True
        Pump(Function() preview.Image IsNot Nothing)
        Settle()

        ' No error box from the parse of the disposed preview, and no text from it.
        Assert.Equal({_form}, Application.OpenForms.Cast(Of Form)())
        Assert.Equal("", Find(Of TextBox)("txtOut").Text)
    End Sub

    <Fact>
    Public Sub CopyPutsTheTextOnTheClipboard()
        ' The text is set directly, so no render or parse is needed for the copy.
        Find(Of TextBox)("txtOut").Text = "VAR_GLOBAL END_VAR"
        Click("cmdCopy")
        Assert.Equal("VAR_GLOBAL END_VAR", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub SavePlfWritesTheTextInUtf16()
        ChooseFont("DejaVu Sans Mono")
        CheckSubset("Basic Latin")
        Click("cmdParseInternally")
        Dim generated = IecText()
        Dim width = Find(Of TextBox)("CellW").Text

        Dim offered = ClickAndAnswer("cmdSavePlf", Function(name) name)
        ' The offered name is the font name without spaces, then the cell size.
        Assert.Equal("DejaVuSansMono_" & width & "x16.plf", offered)
        Dim bytes = File.ReadAllBytes(Path.Combine(_dir, offered))
        ' FF FE is the UTF-16 little-endian byte order mark. The rest decodes with
        ' Encoding.Unicode.
        Assert.Equal({&HFF, &HFE}, bytes.Take(2).Select(Function(b) CInt(b)))
        Assert.Equal(generated, Text.Encoding.Unicode.GetString(bytes, 2, bytes.Length - 2))
    End Sub

    <Fact>
    Public Sub SplitListsTheSubsetsOfBothBitmaps()
        ChooseFont("DejaVu Sans Mono")
        CheckSubset("Basic Latin")
        CheckSubset("Latin-1 Supplement")
        ClickAndAnswer("cmdSaveBmp", Function(offered) "one.bmp")
        ' The same bitmap is given twice, so both frame lists are filled from one file and its
        ' saved settings.
        Find(Of TextBox)("txtBitmapFile1").Text = Path.Combine(_dir, "one.bmp")
        Find(Of TextBox)("txtBitmapFile2").Text = Path.Combine(_dir, "one.bmp")

        Click("cmdSplit")
        Dim frames = Find(Of CheckedListBox)("FrameList1").Items.Cast(Of Object)().Select(Function(s) s.ToString())
        ' One frame is made for each subset, in the order they were selected.
        Assert.Equal({"Basic Latin", "Latin-1 Supplement"}, frames)
        Assert.Equal(2, Find(Of CheckedListBox)("FrameList2").Items.Count)
    End Sub
End Class
