Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Reflection
Imports System.Text.RegularExpressions

''' <summary>
''' The metafile viewer: opening, drawing, saving, printing, copying, the magnifier, reload, recent
''' files and the window menu, through the main window as the program joins them.
''' </summary>
Public Class GraphicsTests

    ''' <summary>
    ''' Lists the main window's MDI children that are graph windows, in the order MdiChildren gives
    ''' them. Tests that index the result depend on that order, such as the check that sample1.mta
    ''' comes before sample2.mxp.
    ''' </summary>
    Private Function Graphs(ByVal main As MainForm) As List(Of GraphicsForm)
        Return main.MdiChildren.OfType(Of GraphicsForm).ToList()
    End Function

    ''' <summary>
    ''' Writes the text to t.mta in a fresh folder, loads it in a graph window that belongs to no
    ''' main window, and returns how many drawing objects were read. The first dialog's text comes
    ''' back through message, or Nothing when no dialog showed; callers that omit the argument
    ''' discard it.
    ''' </summary>
    Private Function Parsed(ByVal text As String, Optional ByRef message As String = Nothing) As Integer
        Dim file As String = Path.Combine(NewTempFolder(), "t.mta")
        IO.File.WriteAllText(file, text)
        Dim g As New GraphicsForm(file)
        message = WithDialogsClosed(Sub() g.LoadMetafile())
        Return g.NumberOfMetafileObjects
    End Function

    Private Sub Raise(ByVal target As Control, ByVal name As String, ByVal e As EventArgs)
        ' The protected On... method is looked up on Control itself, so name must be one that
        ' Control declares. Invoke still runs the target's overrides, and so its handlers, as if
        ' the event had really happened.
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' Polls up to 120 times at half-second intervals, about a minute, in two folders a PDF printer
    ''' may write to, skipping folders that do not exist. The first PDF written at or after since is
    ''' counted by its page objects. A result of 0 means no PDF appeared in time.
    ''' </summary>
    Private Function PdfPagesPrintedAfter(ByVal since As Date) As Integer
        Dim folders = {Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF"), "/var/spool/cups-pdf/ANONYMOUS"}
        For i As Integer = 1 To 120
            For Each pdf In folders.Where(AddressOf Directory.Exists).SelectMany(Function(d) Directory.GetFiles(d, "*.pdf"))
                If File.GetLastWriteTime(pdf) >= since Then
                    ' Gives the printer a second to finish writing before the file is read, so the
                    ' pages are not counted from a partly written file.
                    Threading.Thread.Sleep(1000)
                    ' The [^s] keeps "/Type /Pages", the page tree node, out of the count, so only
                    ' single pages match.
                    Return Regex.Matches(IO.File.ReadAllText(pdf), "/Type\s*/Page[^s]").Count
                End If
            Next
            Threading.Thread.Sleep(500)
        Next
        Return 0
    End Function

    <Fact>
    Public Sub MetafilesOpenFromFilesDropAndRecentListAndMissingOnesAreSkipped()
        Dim main As MainForm = NewMainForm()
        ' Of the four paths, only the two existing metafiles open windows; the missing file and
        ' the program folder are passed over without one.
        main.LoadFiles({DataFile("sample2.mxp"), DataFile("missing.mta"), ProgramFolder, DataFile("sample1.mta")})
        ' The windows list sample1.mta first, although sample2.mxp was passed first.
        Assert.Equal({"sample1.mta", "sample2.mxp"}, Graphs(main).Select(Function(g) Path.GetFileName(g.FileName)))
        Assert.Equal(24, Graphs(main)(0).NumberOfMetafileObjects)
        Assert.Equal(21, Graphs(main)(1).NumberOfMetafileObjects)
        ' A file dropped on the main window.
        Dim mtf As String = Path.Combine(NewTempFolder(), "copy.MTF")
        ' The copy has an upper-case .MTF extension, and the drop below must still open it as a
        ' graph.
        File.Copy(DataFile("sample1.mta"), mtf)
        ' The data carries a FileDrop list with one path. Raising OnDragDrop runs the main
        ' window's drop handling without real mouse input.
        Raise(main, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {mtf}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        Assert.Equal(mtf, Graphs(main).Last().FileName)
        ' File > Recent Files: the newest first, and an entry reopens its file.
        Dim recent = CType(FindMenuItem(main.MainMenuStrip.Items, "mnuFileRecent"), ToolStripMenuItem).DropDownItems
        ' Each entry is its index, a space and the full path; the dropped file, opened last, is
        ' entry 0.
        Assert.Equal("0 " & mtf, recent(0).Text)
        Assert.Equal("1 " & DataFile("sample2.mxp"), recent(1).Text)
        ' Entry 2 is sample1.mta, which is already open; clicking it adds a fourth window rather
        ' than activating the existing one.
        recent(2).PerformClick()
        Assert.Equal(4, Graphs(main).Count)
        Assert.Equal(DataFile("sample1.mta"), Graphs(main).Last().FileName)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub MalformedMetafileGivesTheProgramsMessageAndKeepsWhatWasRead()
        Dim main As MainForm = NewMainForm()
        ' The helper closes the load's error box and returns its text.
        Dim message As String = WithDialogsClosed(Sub() main.LoadFile(DataFile("malformed.mta")))
        ' The message gives the error kind, then on a second line the source line that caused it.
        Assert.Contains("Parameter conversion error loading metafile." & vbCrLf & "LINE_START dashed", message)
        ' The four objects read before the bad line stay in the window.
        Assert.Equal(4, Graphs(main).Single().NumberOfMetafileObjects)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub MetafileParsingRules()
        Dim message As String = Nothing
        ' An empty file loads without error and holds no objects.
        Assert.Equal(0, Parsed(""))
        ' Unknown words and blank lines are ignored; pairs outside a mode are dropped.
        Assert.Equal(1, Parsed("COMMENT x" & vbLf & vbLf & "0.1 0.2" & vbLf & "CLIPON"))
        ' A semicolon does not separate, so that pair is not data; a JOIN needs a POSITN first.
        Assert.Equal(2, Parsed("JOIN 1 1" & vbLf & "LINE_START" & vbLf & "0.3,0.4" & vbCr & "0.5" & vbTab & "0.6" & vbCrLf & "0.1;0.2" & vbLf & "0.7 0.8"))
        ' The undefined value skips a pair without ending the line; a polygon open at the end is kept.
        Assert.Equal(4, Parsed("line_start 2" & vbLf & "0 0" & vbLf & "-1234567 1" & vbLf & "1 1" & vbLf & "POLYGON p" & vbLf & "0 0" & vbLf & "1 1"))
        ' Wrong field counts and non-numbers are ignored without a message; a sized SYMBOLS_START turns symbols on.
        Assert.Equal(2, Parsed("MAP 0 1 0" & vbLf & "XMIN a" & vbLf & "SYMBOLS_START A" & vbLf & "1 1" & vbLf & "SYMBOLS_START B 0.5" & vbLf & "1 1" & vbLf & "2 2", message))
        ' None of the ignored lines above raised a dialog.
        Assert.Null(message)
        ' The SYMBOL line with a non-number is dropped silently; the one with all numbers gives
        ' the only object.
        Assert.Equal(1, Parsed("SYMBOL A x 0.5 0.5" & vbLf & "SYMBOL A 0.5 0.5 0.5", message))
        Assert.Null(message)
        ' Unlike XMIN a above, a non-number after LINE_START is reported, and nothing is kept.
        Assert.Equal(0, Parsed("LINE_START x", message))
        Assert.Contains("Parameter conversion error loading metafile." & vbCrLf & "LINE_START x", message)
        ' A tick count of 1e12 gives the general load error rather than the conversion error, and
        ' one object is still counted.
        Assert.Equal(1, Parsed("PSPACE 0 1 0 1" & vbLf & "NXTIC 1e12" & vbLf & "AXIS", message))
        Assert.Contains("Error loading metafile.", message)
        ' Loaded directly on a graph window, a missing file throws FileNotFoundException instead
        ' of showing a message, unlike the main window's loading and Reload.
        Dim g As New GraphicsForm(Path.Combine(NewTempFolder(), "none.mta"))
        Assert.Throws(Of FileNotFoundException)(Sub() g.LoadMetafile())
    End Sub

    <Fact>
    Public Sub GraphIsDrawnColouredOrDashedThinOrThick()
        Dim main As MainForm = NewMainForm()
        Dim g As GraphicsForm = main.LoadMetafile(DataFile("sample1.mta"))
        ' Draws the graph at 1300 by 1000 with the given line settings and samples every second
        ' pixel in both directions, giving 650 by 500 samples. It returns how many samples have
        ' blue above red by more than 40, and how many are darker than half brightness.
        Dim draw = Function(coloured As Boolean, thin As Boolean)
                       Settings.UseColouredLines = coloured
                       Settings.LinesThin = thin
                       Dim b As New Bitmap(1300, 1000)
                       g.DrawGraphics(Graphics.FromImage(b), 0, 0, 1300, 1000)
                       Dim blue, dark As Integer
                       For x As Integer = 0 To 1299 Step 2
                           For y As Integer = 0 To 999 Step 2
                               Dim c As Color = b.GetPixel(x, y)
                               If CInt(c.B) - c.R > 40 Then blue += 1
                               If c.GetBrightness() < 0.5 Then dark += 1
                           Next
                       Next
                       Return {blue, dark}
                   End Function
        Dim colouredThin = draw(True, True), dashedThin = draw(False, True), dashedThick = draw(False, False)
        ' The settings are restored before any assert, so a failing check does not leave later
        ' tests drawing dashed or thick lines.
        Settings.UseColouredLines = True : Settings.LinesThin = True
        ' Coloured lines must give over 100 bluish samples.
        Assert.True(colouredThin(0) > 100)
        ' Monochrome lines give no bluish sample at all.
        Assert.Equal(0, dashedThin(0))
        ' Thick lines must give at least 20% more dark samples than thin ones.
        Assert.True(dashedThick(1) > dashedThin(1) * 1.2)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub ALineAfterALogoAndTheLastSpacedTickStayInPlace()
        Dim folder As String = NewTempFolder()
        ' Each render writes its lines to a new GUID-named file in the shared folder, so no render
        ' reads another's file. The bitmap is cleared to white, so undrawn pixels are bright.
        Dim render = Function(lines As String()) As Bitmap
                         Dim file As String = Path.Combine(folder, Guid.NewGuid().ToString("N") & ".mta")
                         IO.File.WriteAllLines(file, lines)
                         Dim g As New GraphicsForm(file)
                         g.LoadMetafile()
                         Dim b As New Bitmap(1300, 1000)
                         Using gr As Graphics = Graphics.FromImage(b)
                             gr.Clear(Color.White)
                             g.DrawGraphics(gr, 0, 0, 1300, 1000)
                         End Using
                         Return b
                     End Function
        ' The logo's own scale ends with it, so the line below it is drawn as without the logo.
        Dim withLogo As Bitmap = render({"LOGO 1 0.8 0.2", "POSITN 0.1 0.1", "JOIN 0.6 0.1"})
        ' Every second pixel of the lower half, rows 500 to 999, must match exactly between the
        ' two renders.
        Dim alone As Bitmap = render({"POSITN 0.1 0.1", "JOIN 0.6 0.1"})
        For x As Integer = 0 To 1299 Step 2
            For y As Integer = 500 To 999 Step 2
                Assert.Equal(alone.GetPixel(x, y), withLogo.GetPixel(x, y))
            Next
        Next
        ' X ticks every 2 on 0 to 9.9: none is drawn past the box's right edge at 1.2 (pixel 1200).
        Dim axis As Bitmap = render({"PSPACE 0.1 1.2 0.1 0.9", "XMIN 0", "XMAX 9.9", "YMIN 0", "YMAX 1", "NXTIC 0", "XTIC 2", "AXIS"})
        ' The box spans pixels 100 to 1200, which is 1100 pixels for 9.9 units. A tick at 10 would
        ' land near 100 + 10 × 1100 / 9.9 ≈ 1211, so the columns from 1204 rightwards in rows 0 to
        ' 97 must stay bright.
        For x As Integer = 1204 To 1299
            For y As Integer = 0 To 97
                Assert.True(axis.GetPixel(x, y).GetBrightness() > 0.5, x & "," & y)
            Next
        Next
    End Sub

    <Fact>
    Public Sub SaveAsMetafileReopensAndBitmapsHaveTheSetWidth()
        Dim main As MainForm = NewMainForm()
        Dim g As GraphicsForm = main.LoadMetafile(DataFile("sample1.mta"))
        Dim folder As String = NewTempFolder()
        g.SaveAsMetafile(Path.Combine(folder, "saved.mta"))
        ' Saving writes back the objects that were read, so reopening the saved file gives the
        ' same 24.
        Assert.Equal(24, main.LoadMetafile(Path.Combine(folder, "saved.mta")).NumberOfMetafileObjects)
        ' Two polygons of different colours: the reopened graph draws the same bitmap.
        Dim polygons As String = Path.Combine(folder, "polygons.mta")
        File.WriteAllLines(polygons, {"MAP 0 10 0 10", "POLYGON a 3", "1 1", "4 1", "4 4", "POLYGON b 5", "5 5", "9 6", "6 9"})
        Dim original As GraphicsForm = main.LoadMetafile(polygons)
        original.SaveAsMetafile(Path.Combine(folder, "resaved.mta"))
        original.SaveAsBitmap(Path.Combine(folder, "before.bmp"), ImageFormat.Bmp, 650)
        main.LoadMetafile(Path.Combine(folder, "resaved.mta")).SaveAsBitmap(Path.Combine(folder, "after.bmp"), ImageFormat.Bmp, 650)
        ' BMP is uncompressed, so equal bytes mean the resaved file draws pixel for pixel what the
        ' original did.
        Assert.Equal(File.ReadAllBytes(Path.Combine(folder, "before.bmp")), File.ReadAllBytes(Path.Combine(folder, "after.bmp")))
        ' An axis with X ticks by spacing and a Y tick count reopens the same.
        Dim ticks As String = Path.Combine(folder, "ticks.mta")
        ' NXTIC 0 with XTIC 0.1 sets the X ticks by spacing; NYTIC 2 sets the Y tick count.
        File.WriteAllLines(ticks, {"XMIN 0", "XMAX 1", "YMIN 0", "YMAX 1", "NXTIC 0", "NYTIC 2", "XTIC 0.1", "AXIS"})
        ' Each LoadMetafile call opens another window, so the before image and the resaved file
        ' come from separate loads of the same file.
        main.LoadMetafile(ticks).SaveAsBitmap(Path.Combine(folder, "before.bmp"), ImageFormat.Bmp, 650)
        main.LoadMetafile(ticks).SaveAsMetafile(Path.Combine(folder, "resaved.mta"))
        main.LoadMetafile(Path.Combine(folder, "resaved.mta")).SaveAsBitmap(Path.Combine(folder, "after.bmp"), ImageFormat.Bmp, 650)
        Assert.Equal(File.ReadAllBytes(Path.Combine(folder, "before.bmp")), File.ReadAllBytes(Path.Combine(folder, "after.bmp")))
        ' A width of 650 at the 1300 by 1000 shape gives 650 × 1000 / 1300 = 500 rows, which both
        ' saved files must have.
        Settings.BitmapWidth = 650
        g.SaveAsBitmap(Path.Combine(folder, "saved.png"), ImageFormat.Png, Settings.BitmapWidth)
        g.SaveAsBitmap(Path.Combine(folder, "saved.bmp"), ImageFormat.Bmp, Settings.BitmapWidth)
        For Each saved In {"saved.png", "saved.bmp"}
            Using b As New Bitmap(Path.Combine(folder, saved))
                Assert.Equal(New Size(650, 500), b.Size)
            End Using
        Next
        ' Set back to 1300 for later tests; the copy test compares the clipboard image against
        ' this setting.
        Settings.BitmapWidth = 1300
        main.Dispose()
    End Sub

    <Fact>
    Public Sub PrintAndPrintAllReachThePdfPrinter()
        Dim main As MainForm = NewMainForm()
        main.LoadFiles({DataFile("sample1.mta"), DataFile("sample2.mxp")})
        ' Taken one second back, so a PDF stamped within the same second as the click still
        ' counts.
        Dim since As Date = Now.AddSeconds(-1)
        ' Print sends only the active graph, which is one page; the helper clicks the accept
        ' button of each print dialog that opens.
        Answering(Sub() FindMenuItem(main.MainMenuStrip.Items, "mnuFilePrint").PerformClick())
        Assert.Equal(1, PdfPagesPrintedAfter(since))
        since = Now.AddSeconds(-1)
        ' Print All sends each open graph, giving two pages.
        Answering(Sub() FindMenuItem(main.MainMenuStrip.Items, "mnuFilePrintAll").PerformClick())
        Assert.Equal(2, PdfPagesPrintedAfter(since))
        main.Dispose()
    End Sub

    <Fact>
    Public Sub CopyAsBitmapFromTheEditAndContextMenus()
        Dim main As MainForm = NewMainForm()
        Dim g As GraphicsForm = main.LoadMetafile(DataFile("sample1.mta"))
        ' Both the Edit menu and the graph's context menu copy; only the clipboard left by the
        ' second copy is checked.
        FindMenuItem(main.MainMenuStrip.Items, "mnuEditCopyBitmap").PerformClick()
        FindControl(g, "GraphicsArea").ContextMenuStrip.Items("mnuContextCopyBitmap").PerformClick()
        ' Mono's X11 clipboard keeps no image from SetDataObject (it lists no formats), so the
        ' width is checked only where the clipboard keeps it.
        Dim image As Image = Clipboard.GetImage()
        If image IsNot Nothing Then Assert.Equal(Settings.BitmapWidth, image.Width)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub MagnifierStatusBarAndReload()
        Dim main As MainForm = NewMainForm()
        Dim file As String = Path.Combine(NewTempFolder(), "r.mta")
        IO.File.Copy(DataFile("sample1.mta"), file)
        Dim g As GraphicsForm = main.LoadMetafile(file)
        Dim area As Control = FindControl(g, "GraphicsArea")
        Dim menu = area.ContextMenuStrip.Items
        ' The magnifier is one shared instance, reused by every graph and every test.
        Dim mag As MagnifierForm = MagnifierForm.Instance
        ' The status bar shows axis units under the mouse.
        Raise(area, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, area.Width \ 2, area.Height \ 2, 0))
        Assert.StartsWith("Axis Coords: (0.0", CType(FindControl(main, "StatusBar1"), StatusBar).Panels(0).Text)
        menu("mnuContextZoom").PerformClick()
        Assert.True(mag.Visible)
        ' Zoom shows the magnifier on the graph whose menu was used.
        Assert.Same(g, mag.CurrentForm)
        Raise(mag, "OnKeyUp", New KeyEventArgs(Keys.Up))
        ' One Up key gives 5200 by 4000, four times 1300 by 1000 on each side. A wheel notch of
        ' -120 followed by Down brings it back to 1300 by 1000.
        Assert.Equal("r.mta - 5200 x 4000", mag.Text)
        Raise(mag, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120))
        Raise(mag, "OnKeyUp", New KeyEventArgs(Keys.Down))
        Assert.Equal("r.mta - 1300 x 1000", mag.Text)
        ' A double-click hides the magnifier.
        Raise(mag, "OnDoubleClick", EventArgs.Empty)
        Assert.False(mag.Visible)
        ' While it shows, a click on the graph moves it; its own menu closes it.
        menu("mnuContextZoom").PerformClick()
        Raise(area, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        mag.ContextMenuStrip.Items("mnuContextClose").PerformClick()
        Assert.False(mag.Visible)
        ' On top from the options: no owner, above all windows.
        Settings.MagnifierOnTop = True
        ' The option only takes effect through UpdateMagnifierSettings, so the next Zoom shows it
        ' top-most with no owner.
        main.UpdateMagnifierSettings()
        menu("mnuContextZoom").PerformClick()
        Assert.True(mag.TopMost AndAlso mag.Owner Is Nothing AndAlso mag.Visible)
        ' Turned off and hidden again, so later tests start with the option off and the magnifier
        ' hidden.
        Settings.MagnifierOnTop = False
        main.UpdateMagnifierSettings()
        mag.Hide()
        ' Reload File reads the changed file again.
        IO.File.AppendAllText(file, "CLIPON" & vbLf & "CLIPOFF" & vbLf)
        menu("mnuContextReload").PerformClick()
        Assert.Equal(26, g.NumberOfMetafileObjects)
        ' A deleted file leaves the graph as it is.
        IO.File.Delete(file)
        ' Reloading a deleted file shows a message with the not-found text and keeps the 26
        ' objects.
        Assert.Contains("could not be found", WithDialogsClosed(Sub() menu("mnuContextReload").PerformClick()))
        Assert.Equal(26, g.NumberOfMetafileObjects)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub RecentFilesMoveToTheTopAndTheOldestIsDropped()
        Dim main As MainForm = NewMainForm()
        Dim folder As String = NewTempFolder()
        ' Twenty-two files, one more than the list holds. They are created empty because an entry
        ' is added only for a file that exists, as gone.mta shows below.
        Dim names = Enumerable.Range(0, 22).Select(Function(i) Path.Combine(folder, i & ".mta")).ToList()
        names.ForEach(Sub(n) File.WriteAllText(n, ""))
        names.ForEach(AddressOf main.AddFileToRecentList)
        ' After adding them in order, the last file is entry 0 and names(1) is entry 20; the first
        ' file, names(0), has fallen off.
        Assert.Equal(names(21), Settings.RecentFiles(0))
        Assert.Equal(names(1), Settings.RecentFiles(20))
        ' Adding a listed file again moves it to the top and closes the gap it left, so 17 now
        ' follows 19.
        main.AddFileToRecentList(names(18))
        Assert.Equal({names(18), names(21), names(20), names(19), names(17)}, Settings.RecentFiles.Take(5))
        ' A path to no file leaves the list as it was.
        main.AddFileToRecentList(Path.Combine(folder, "gone.mta"))
        Assert.Equal(names(18), Settings.RecentFiles(0))
        Dim recent = CType(FindMenuItem(main.MainMenuStrip.Items, "mnuFileRecent"), ToolStripMenuItem).DropDownItems
        ' The menu mirrors all 21 entries, numbered from 0.
        Assert.Equal(21, recent.Count)
        Assert.Equal("20 " & names(1), recent(20).Text)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub WindowMenuArrangesAndClosesAndExitSavesAndDeinitialises()
        Dim main As MainForm = NewMainForm()
        main.LoadFiles({DataFile("sample1.mta"), DataFile("sample2.mxp")})
        Dim items = main.MainMenuStrip.Items
        FindMenuItem(items, "mnuWindowVertical").PerformClick()
        ' Vertical tiling puts the windows side by side at one Top, horizontal tiling stacks them
        ' at one Left, and cascade gives each its own Left.
        Assert.Equal(1, Graphs(main).Select(Function(g) g.Top).Distinct().Count())
        FindMenuItem(items, "mnuWindowHorizontal").PerformClick()
        Assert.Equal(1, Graphs(main).Select(Function(g) g.Left).Distinct().Count())
        FindMenuItem(items, "mnuWindowCascade").PerformClick()
        Assert.Equal(Graphs(main).Count, Graphs(main).Select(Function(g) g.Left).Distinct().Count())
        ' Close closes only the active window.
        FindMenuItem(items, "mnuFileClose").PerformClick()
        Assert.Equal(1, Graphs(main).Count)
        main.LoadFile(DataFile("sample2.mxp"))
        FindMenuItem(items, "mnuWindowCloseAll").PerformClick()
        Assert.Empty(main.MdiChildren)
        ' A temp file registered with TempFiles, which exit must delete.
        Dim temp As String = TempFiles.Inst.CreateTempFile(".tmp")
        File.WriteAllText(temp, "")
        ' The settings file is deleted first, so finding it afterwards shows that exit wrote it.
        File.Delete(Settings.FileName)
        FindMenuItem(items, "mnuFileExit").PerformClick()
        ' sample2.mxp, the last file opened, heads the saved recent list.
        Assert.Contains("RecentFile0=" & DataFile("sample2.mxp"), File.ReadAllLines(Settings.FileName))
        Assert.False(File.Exists(temp))
        ' Exit also shuts the library down, and its log ends with the deinitialised line.
        Assert.EndsWith("deinitialised.", File.ReadAllLines(Path.Combine(ProgramFolder, "logfiles", "melbemex.log")).Last())
    End Sub

End Class
