' Holds a graph as an ordered list of drawing records, filled by parsing a text metafile or by the
' public record methods, and replays it onto a screen buffer, a bitmap or a printer page. Points
' go from user units through the current Map onto a page-space rectangle of a 1.3 by 1 page, then
' to pixels fitted and centred in the target; mouse pixels take the reverse path for the status
' bar and magnifier. DrawGraphics sets the shared transform and device fields on entry and clears
' them on exit, so the drawing helpers only work inside it.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing

''' <summary>
''' An MDI child of MainForm: MyParentForm comes from MainForm.Instance, and this form writes mouse
''' coordinates and its file name into that form's status bar.
''' </summary>
Public Class GraphicsForm
    Inherits Form

    ''' <summary>
    ''' DrawGraphics replays these records, and SaveAsMetafile writes them, in insertion order. A
    ''' Map, PSpace, clipping or line-style record only affects records after it. LoadMetafile
    ''' appends without clearing, so the reload handler clears the list first.
    ''' </summary>
    Private mtafile As New MELBEMEXMetafile.MetafileObjectCollection   'MTAobject data stored here
                                                                     ' Data Collection of MTAobject objects

    'CurrentMap and CurrentPSpace store the mappings being used as the graph is
    '(re-)displayed in 'DrawGraphics'.
    'AxisMap and AxisPSpace store the mappings (if any) for the first axis plotted in a
    'graph.
    Private AxisMap As MELBEMEXMetafile.Map    'Used for adjusting coords. in status bar
    ''' <summary>
    ''' Replaced by fresh objects at the start of every DrawGraphics and set to Nothing at its end.
    ''' Map and PSpace both default to 0..1.3 by 0..1, so until a MAP or PSPACE record is met,
    ''' UserToMELBEMEX leaves points unchanged and user units are page units.
    ''' </summary>
    Private CurrentMap As MELBEMEXMetafile.Map
    ''' <summary>
    ''' Cloned from the current pair right after the first axis is drawn, so later Define calls on
    ''' CurrentMap and CurrentPSpace do not alter them. A second axis in the same list sets both to
    ''' Nothing, and the status bar then falls back to page coordinates.
    ''' </summary>
    Private AxisPSpace As MELBEMEXMetafile.PSpace    '                  "                   
    Private CurrentPSpace As MELBEMEXMetafile.PSpace
    ''' <summary>
    ''' The target rectangle as passed to DrawGraphics. MELBEMEXToDevice and Clipping read these
    ''' fields, so they only hold meaningful values during a draw.
    ''' </summary>
    Private DeviceWidth As Integer 'Width and height of display device / drawing area
    Private DeviceHeight As Integer
    Private DeviceOrigX As Integer  'top-left of drawing area
    Private DeviceOrigY As Integer  'top-left of drawing area
    ''' <summary>
    ''' Pixels per page unit, the smaller of width / 1.3 and height; text and symbol sizes are
    ''' multiplied by it. A 1300 x 800 area gives min(1000, 800) = 800. It uses the full width and
    ''' height, whereas the point transforms first subtract 5 pixels.
    ''' </summary>
    Private DeviceScale As Double
    Private CurrentGraphics As Graphics    'current graphics device
    ''' <summary>
    ''' True only when drawing for PrintGraphics. DrawString then uses measured character widths as
    ''' they come instead of rescaling them by 96 / DpiX.
    ''' </summary>
    Private CurrentGraphicsIsPrinter As Boolean
    ''' <summary>
    ''' Whether a clip to the current page space is in force. A later PSpace record re-clips only
    ''' when this is set. DrawAxis saves it, turns clipping off for its labels, then restores it.
    ''' </summary>
    Private ClippingStatus As Boolean
    ''' <summary>
    ''' In black-and-white mode, values 2 to 6 choose dash patterns; in coloured mode the value is a
    ''' GetColour index. DrawGraphics resets it to 1 on every pass.
    ''' </summary>
    Private CurrentLineStyle As Integer
    Private CurrentLineWidth As Single
    ''' <summary>
    ''' Collects segments, already converted to device pixels, while consecutive Join records are
    ''' replayed. DrawCurrentPath strokes it once and resets it, so a run of joins becomes a single
    ''' stroked path.
    ''' </summary>
    Private CurrentPath As New Drawing2D.GraphicsPath

    ' End of Metafile data

    Public FileName As String = ""    'Filename used when saving metafile
    ''' <summary>
    ''' The path that LoadMetafile reads and the reload menu re-reads. FileName is what the caption
    ''' and the status bar show.
    ''' </summary>
    Private orig_filename As String  'File name of the currently loaded metafile
    Private MyParentForm As MainForm    'Needed to be able to modify the containing form's status bar
    Public UseColouredLines As Boolean    'Set if graph displayed using coloured lines
    Private XOffset As Integer
    Private YOffset As Integer

    ''' <summary>
    ''' Decimals for the axis-coordinate readout in the status bar, applied to both X and Y.
    ''' DrawAxis raises it to deciplace + 5 when it has to scale a very narrow X range.
    ''' </summary>
    Private XValueDP As Integer = 4   'Number of decimals to display for coords in status bar
    ''' <summary>
    ''' Last pixel position seen by the mouse-move handler. The context Zoom item uses it because a
    ''' menu click carries no position of its own.
    ''' </summary>
    Private CurrentMousePos As Point

    ''' <summary>
    ''' The process-wide buffer context. The buffer allocated from it is sized to GraphicsArea and
    ''' is replaced whenever the area is resized.
    ''' </summary>
    Private GraphicsBufferContext As BufferedGraphicsContext ' Form or Control
    Private GraphicsBuffer As BufferedGraphics
    ''' <summary>
    ''' When set, closing the window asks for confirmation, and SetCaption passes it to
    ''' Utils.CreateCaptionFromPath.
    ''' </summary>
    Public FileUnsaved As Boolean = False

    ''' <summary>
    ''' Used with Invoke so that Refresh and SetText can be called from another thread and still run
    ''' on the thread that owns the form.
    ''' </summary>
    Public Delegate Sub RefreshDelegate()
    Public Delegate Sub SetTextDelegate(ByVal t As String)


#Region "Constructor"

    ''' <summary>
    ''' Takes the metafile path but does not read it. The record list stays empty until LoadMetafile
    ''' or the record methods fill it and Refresh draws it.
    ''' </summary>
    Public Sub New(ByVal fn As String)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MyParentForm = MainForm.Instance()
        Icon = My.Resources.melbemex_icon
        ' Height is width / 1.3, so the client area starts with the page's 1.3 : 1 shape; a
        ' default width of 1040 gives 1040 x 800.
        ClientSize = New Size(Settings.GraphicsDefaultWidth, Settings.GraphicsDefaultWidth / 1.3F)
        GraphicsBufferContext = BufferedGraphicsManager.Current
        ' The buffer matches GraphicsArea's client rectangle. Refresh draws into it, and the Paint
        ' handler only copies it to the screen.
        GraphicsBuffer = GraphicsBufferContext.Allocate(GraphicsArea.CreateGraphics, GraphicsArea.ClientRectangle)
        orig_filename = fn
        FileName = fn


    End Sub

#End Region


#Region "New graph mode"

#Region "Form Event Handlers"

    Private Sub FrmClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        OnFrmClosing(e)
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the form open. The question is only asked while FileUnsaved is set,
    ''' so an unchanged graph closes without a prompt.
    ''' </summary>
    Protected Overridable Sub OnFrmClosing(e As System.Windows.Forms.FormClosingEventArgs)
        If FileUnsaved AndAlso Utils.MessageBoxYesNo("This file has not been saved, do you really want to close this window?") = Windows.Forms.DialogResult.No Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the shared status-bar panels that this form wrote and frees the off-screen buffer. It
    ''' hides the magnifier only when the magnifier is showing a region of this form.
    ''' </summary>
    Private Sub FrmClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MyParentForm.StatusBar1.Panels(0).Text = ""
        MyParentForm.StatusBar1.Panels(1).Text = ""
        If (GraphicsBuffer IsNot Nothing) Then
            GraphicsBuffer.Dispose()
        End If
        If MagnifierForm.Instance.CurrentForm IsNot Nothing AndAlso MagnifierForm.Instance.CurrentForm.Equals(Me) Then
            MagnifierForm.Instance.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the off-screen buffer at the new size and redraws the whole record list into it.
    ''' Minimised windows are skipped. The old buffer is disposed before the new one is allocated,
    ''' and when either dimension is zero no new buffer is allocated.
    ''' </summary>
    Private Sub GraphicsAreaResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles GraphicsArea.Resize

        If Me.WindowState <> FormWindowState.Minimized AndAlso Not GraphicsBufferContext Is Nothing Then
            'Try to reallocate the graphics buffer, using the current window size
            If Not GraphicsBuffer Is Nothing Then
                GraphicsBuffer.Dispose()
                GraphicsBuffer = Nothing
            End If

            'A zero height or width will cause GraphicsBuffer.Allocate() to throw an out-ofmemory-exceptiom!
            If GraphicsArea.ClientSize.Height > 0 And GraphicsArea.ClientSize.Width > 0 Then
                Using AreaGraphics As Graphics = GraphicsArea.CreateGraphics()
                    GraphicsBuffer = GraphicsBufferContext.Allocate(AreaGraphics, GraphicsArea.ClientRectangle)
                End Using
                ' Calls the overridden Refresh, which replays every record into the new buffer and
                ' then triggers a Paint.
                Refresh()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Converts the clicked pixel to page units. The magnifier is only re-centred when it is
    ''' already visible, so an ordinary click has no other effect.
    ''' </summary>
    Protected Sub GraphicsAreaMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GraphicsArea.MouseClick
        Dim UserPoint As PointD = DeviceToMELBEMEX(New PointD(e.Location.X, e.Location.Y), GraphicsArea.ClientRectangle.Size)
        If MagnifierForm.Instance.Visible Then
            MagnifierForm.Instance.ShowRegion(Me, UserPoint.X, UserPoint.Y)
        End If
    End Sub

    ''' <summary>
    ''' Detaches the magnifier click handler that the Handles clause attached.
    ''' </summary>
    Protected Sub RemoveGraphicsAreaMouseClickHandler()
        RemoveHandler GraphicsArea.MouseClick, AddressOf GraphicsAreaMouseClick
    End Sub

    ''' <summary>
    ''' Only the active MDI child writes to the shared status bar, so a window lying behind another
    ''' does not overwrite the coordinates.
    ''' </summary>
    Private Sub GraphicsAreaMouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GraphicsArea.MouseMove
        If MyParentForm.ActiveMdiChild Is Me Then
            Dim p As PointD = DeviceToMELBEMEX(New PointD(e.X, e.Y), GraphicsArea.ClientRectangle.Size)
            UpdateStatusBarCoords(p)
            CurrentMousePos.X = e.X
            CurrentMousePos.Y = e.Y
        End If
    End Sub


    Public Sub SetCaption()
        Me.Text = Utils.CreateCaptionFromPath(FileName, FileUnsaved)
    End Sub


    ''' <summary>
    ''' When a first-axis mapping is cached, the page point is converted back to that axis's user
    ''' units and shown with XValueDP decimals. Otherwise the raw page coordinates are shown with
    ''' four decimals.
    ''' </summary>
    Public Sub UpdateStatusBarCoords(ByVal pt As PointD)
        If AxisMap IsNot Nothing Or AxisPSpace IsNot Nothing Then
            'If we have a mapping from Axis coordinates to user-drawn coordinates then
            'convert the current mouse position (in user-plotted units) back to axis
            'units and display the result in the status bar.
            pt = MELBEMEXToUser(pt, AxisPSpace, AxisMap)
            ' Splices the decimal count into the format, so XValueDP = 6 gives Axis Coords:
            ' ({0:f6}, {1:f6}).
            Dim axis_coord_fmt_string As String = "Axis Coords: ({0:f" + XValueDP.ToString() + "}, {1:f" + XValueDP.ToString() + "})"
            MyParentForm.StatusBar1.Panels(0).Text = _
                    String.Format(axis_coord_fmt_string, pt.X, pt.Y)
        Else
            MyParentForm.StatusBar1.Panels(0).Text = _
                    String.Format("MELBEMEX Coords: ({0:f4}, {1:f4})", pt.X, pt.Y)
        End If
    End Sub

    ''' <summary>
    ''' Returns the first axis's user units for a page point, or Nothing when no single-axis mapping
    ''' is cached, that is, when no axis has been drawn yet or more than one has.
    ''' </summary>
    Public Function GetUserCoords(pt As PointD) As PointD
        If AxisMap IsNot Nothing Or AxisPSpace IsNot Nothing Then
            Return MELBEMEXToUser(pt, AxisPSpace, AxisMap)
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Clears the coordinate panel; the file-name panel is left as it is.
    ''' </summary>
    Private Sub GraphicsAreaMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GraphicsArea.MouseLeave
        MyParentForm.StatusBar1.Panels(0).Text = ""
    End Sub

    ''' <summary>
    ''' Shows this window's file name in the second panel, only when this form is the active child.
    ''' </summary>
    Private Sub GraphicsAreaMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GraphicsArea.MouseEnter
        If MyParentForm.ActiveMdiChild Is Me Then MyParentForm.StatusBar1.Panels(1).Text = FileName
    End Sub

    ''' <summary>
    ''' Only copies the off-screen buffer. The drawing work happens in Refresh, so repaints after
    ''' the window is uncovered do not replay the records.
    ''' </summary>
    Private Sub GraphicsAreaPaint(ByVal sender As System.Object, ByVal pe As System.Windows.Forms.PaintEventArgs) Handles GraphicsArea.Paint
        GraphicsBuffer.Render(pe.Graphics)
    End Sub


    ''' <summary>
    ''' PrintPage handler: draws into the page's margin bounds with the printer flag set and reports
    ''' a single page.
    ''' </summary>
    Public Sub PrintGraphics(ByVal sender As System.Object, ByVal pe As System.Drawing.Printing.PrintPageEventArgs)
        DrawGraphics(pe.Graphics, pe.MarginBounds.Left, pe.MarginBounds.Top, pe.MarginBounds.Width, pe.MarginBounds.Height, True)
        pe.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Uses the position saved by the mouse-move handler. It calls ShowRegion whether or not the
    ''' magnifier is visible, unlike the plain click handler.
    ''' </summary>
    Private Sub ContextZoomMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContextZoom.Click
        Dim UserPoint As PointD = DeviceToMELBEMEX(New PointD(CurrentMousePos.X, CurrentMousePos.Y), GraphicsArea.ClientRectangle.Size)
        MagnifierForm.Instance.ShowRegion(Me, UserPoint.X, UserPoint.Y)
    End Sub

    Private Sub ContextReloadMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContextReload.Click
        ' A file moved or deleted since it was opened leaves the graph as it is.
        If Not IO.File.Exists(orig_filename) Then
            Utils.MessageBoxError("The file " & orig_filename & " could not be found.")
            Return
        End If
        ' LoadMetafile appends to the list, so without this Clear every record would be drawn
        ' twice.
        mtafile.Clear()
        LoadMetafile()
        Refresh()
    End Sub

    ''' <summary>
    ''' The Handles clause wires only the copy-bitmap item, and the sender test keeps other senders
    ''' from triggering a copy.
    ''' </summary>
    Private Sub ContextCopyMenus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContextCopyBitmap.Click
        If sender.Equals(Me.mnuContextCopyBitmap) Then
            CopyBitmapToClipboard()
        End If
    End Sub

#End Region
#End Region


#Region "Display mode"

#Region "Properties"

    Public ReadOnly Property NumberOfMetafileObjects() As Integer
        Get
            Return Me.mtafile.Count
        End Get
    End Property

#End Region


#Region "Display functions"

    ''' <summary>
    ''' Renders the graph into a new white 24-bit bitmap of Settings.BitmapWidth by width / 1.3
    ''' (1300 gives 1300 x 1000) and puts it on the clipboard. The True argument asks the clipboard
    ''' to keep the data after the application exits, and the bitmap and Graphics are then disposed.
    ''' </summary>
    Public Sub CopyBitmapToClipboard()
        Dim bmpHeight As Integer = Settings.BitmapWidth / 1.3F 'A4 format + legend

        Dim b As Bitmap = New Bitmap(Settings.BitmapWidth, bmpHeight, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(b)
        g.Clear(Color.White)
        DrawGraphics(g, 0, 0, Settings.BitmapWidth, bmpHeight)

        Clipboard.SetDataObject(b, True)

        g.Dispose()
        b.Dispose()
    End Sub

    ''' <summary>
    ''' Reads orig_filename line by line, splits each line into tokens and appends records without
    ''' clearing the list. A line of exactly two numbers is a data point whose meaning depends on
    ''' the mode set by earlier keyword lines: a polygon vertex, a symbol position or a line point.
    ''' TITLE, XANNOT, NXTIC, XMIN and similar lines only update local settings that take effect at
    ''' the next AXIS line. The default filenum of -99 means a free file number is chosen here.
    ''' </summary>
    Public Sub LoadMetafile(Optional ByVal filenum As Integer = -99)

        Dim data() As String
        Dim title, Xannot, Yannot As String
        Dim Xlow, Xhigh, Ylow, Yhigh As Double
        Dim NumXtics, NumYtics As Integer
        Dim Xtics, Ytics As Double
        Dim symbol_char As String
        Dim symbol_size As Double
        Dim dojoin As Boolean = False
        Dim dosymbols As Boolean = False
        Dim dolines As Boolean = False
        Dim reply As String = ""
        Dim SpecifiedPoint As Boolean

        'Initialise defaults
        Xlow = 0 : Ylow = 0 : Xhigh = 0 : Yhigh = 0
        ' Negative tick counts mean about that many ticks, with the axis ending exactly at its
        ' range (see DrawAxis). These defaults, and any later value, carry over to every following
        ' AXIS line until changed again.
        NumXtics = -5 : NumYtics = -6
        Xtics = 0 : Ytics = 0
        Yannot = " "
        Xannot = " "
        title = " "
        symbol_char = "E"
        symbol_size = 0.5

        ' -99 is the sentinel for no file number given; FreeFile supplies an unused one.
        If filenum = -99 Then filenum = FreeFile()
        FileOpen(filenum, orig_filename, OpenMode.Input)
        ' -1 means no polygon is being collected. Otherwise it is the index where the next vertex
        ' goes, and each vertex resizes the array to exactly that index + 1.
        Dim path_point_idx As Integer = -1
        Dim path(1) As PointD
        Dim polygon_colour As Integer = -1
        Try
            Do While Not EOF(filenum)
                reply = LineInput(filenum)
                reply = Trim(reply)

                'First split the string into a string array (called data) each element of 
                'which contains one delimited value. Space, comma or semicolon are all used
                'as delimiters.
                data = Utils.SplitParams(reply)

                If data.Length > 0 Then
                    ' A data line has exactly two numeric tokens. If Utils.IsUndefined flags
                    ' either value, the point is dropped, but the current mode carries on.
                    If data.Length = 2 AndAlso IsNumeric(data(0)) AndAlso IsNumeric(data(1)) Then
                        If Not Utils.IsUndefined(CDbl(data(0))) And Not Utils.IsUndefined(CDbl(data(1))) Then
                            ' Modes are checked in order: polygon collection wins over symbol
                            ' mode, which wins over line mode. A data line in no mode is ignored.
                            If path_point_idx >= 0 Then
                                ' Add additional point to path
                                ReDim Preserve path(path_point_idx)
                                path(path_point_idx).X = CDbl(data(0))
                                path(path_point_idx).Y = CDbl(data(1))
                                path_point_idx += 1
                            ElseIf dosymbols Then
                                Symbol(symbol_char, CDbl(data(0)), CDbl(data(1)), symbol_size)
                            ElseIf dolines Then
                                ' The first point after LINE_START becomes a Position and every
                                ' later one a Join, so each LINE_START block starts a new stroked
                                ' path. Example: LINE_START followed by 0 0 and 1 1 gives
                                ' Position(0, 0) and Join(1, 1).
                                If SpecifiedPoint Then
                                    Position(CDbl(data(0)), CDbl(data(1)))
                                    SpecifiedPoint = False
                                Else
                                    Join(CDbl(data(0)), CDbl(data(1)))
                                End If
                            End If
                        End If
                    Else
                        'No longer processing cell data
                        dosymbols = False
                        dolines = False

                        ' Any line that is not a data point has just ended symbol and line modes,
                        ' and here it closes a pending polygon before its keyword is handled.
                        ' SYMBOLS_END and LINE_END therefore only restate what every keyword line
                        ' already does.
                        If path_point_idx >= 0 Then
                            ' Add path to polygon by default if in path mode.
                            If polygon_colour = -1 Then
                                ' A polygon with no valid colour argument gets colour 2.
                                Polygon(path, 2)
                            Else
                                Polygon(path, polygon_colour)
                            End If
                            path_point_idx = -1
                            polygon_colour = -1
                            ' A fresh one-element array means the polygon just added keeps its own
                            ' points, since Polygon stores the array it is given.
                            path = New PointD(0) {}
                        End If

                        ' Keywords are matched case-insensitively. An unknown keyword is skipped
                        ' after the mode reset above.
                        Select Case UCase(data(0))
                            Case "PSPACE"
                                ' Files give xmin xmax ymin ymax, while PSpace takes xmin ymin
                                ' xmax ymax, hence the 1, 3, 2, 4 order. PSPACE 0.13 1.13 0.1
                                ' 0.935 becomes PSpace(0.13, 0.1, 1.13, 0.935). SaveAsMetafile
                                ' writes the same file order.
                                If data.Length = 5 AndAlso CheckNumericParamsValid(data, New Integer() {1, 2, 3, 4}) Then
                                    PSpace(CDbl(data(1)), CDbl(data(3)), CDbl(data(2)), CDbl(data(4)))
                                End If

                            Case "MAP"
                                ' Uses the same reordering as PSPACE. The range is also kept as
                                ' the default extents for a bare AXIS line, until XMIN, XMAX, YMIN
                                ' or YMAX override them.
                                If data.Length = 5 AndAlso CheckNumericParamsValid(data, New Integer() {1, 2, 3, 4}) Then
                                    Map(CDbl(data(1)), CDbl(data(3)), CDbl(data(2)), CDbl(data(4)))
                                    Xlow = CDbl(data(1))
                                    Ylow = CDbl(data(3))
                                    Xhigh = CDbl(data(2))
                                    Yhigh = CDbl(data(4))
                                End If

                            Case "JOIN"
                                ' JOIN is only honoured after a well-formed POSITN. A malformed
                                ' POSITN turns joins off until the next good one.
                                If data.Length = 3 AndAlso CheckNumericParamsValid(data, New Integer() {1, 2}) AndAlso dojoin Then
                                    Join(CDbl(data(1)), CDbl(data(2)))
                                End If

                            Case "POSITN"
                                If data.Length = 3 AndAlso CheckNumericParamsValid(data, New Integer() {1, 2}) Then
                                    Position(CDbl(data(1)), CDbl(data(2)))
                                    dojoin = True
                                Else
                                    dojoin = False
                                End If

                            Case "LINE_START"
                                ' The optional style goes through CInt unchecked, so a non-numeric
                                ' value raises the InvalidCastException handled below, and reading
                                ' stops for the rest of the file.
                                If data.Length > 1 Then LineStyle(CInt(data(1)))
                                dolines = True
                                SpecifiedPoint = True

                            Case "LINE_END"
                                dolines = False

                            Case "LOGO"
                                ' Three numbers give a logo without version text. A fifth token is
                                ' taken as the version text, in the form it comes from the
                                ' splitter.
                                If data.Length = 4 AndAlso CheckNumericParamsValid(data, New Integer() {1, 2, 3}) Then
                                    Logo(CDbl(data(1)), CDbl(data(2)), CDbl(data(3)))

                                ElseIf data.Length = 5 AndAlso CheckNumericParamsValid(data, New Integer() {1, 2, 3}) Then
                                    Logo(CDbl(data(1)), CDbl(data(2)), CDbl(data(3)), data(4))
                                End If

                            Case "XANNOT"
                                ' The text must reach here as a single token; a line that splits
                                ' into more tokens is ignored.
                                If data.Length = 2 Then Xannot = Trim(data(1))

                            Case "YANNOT"
                                If data.Length = 2 Then Yannot = Trim(data(1))

                            Case "TITLE"
                                If data.Length = 2 Then title = Trim(data(1))

                            Case "NXTIC"
                                ' NXTIC, NYTIC, XTIC and YTIC only store values for the next AXIS
                                ' line. A non-number leaves the previous value in place.
                                If data.Length >= 2 AndAlso Utils.IsValidNumber(data(1)) Then NumXtics = CInt(data(1))

                            Case "NYTIC"
                                If data.Length >= 2 AndAlso Utils.IsValidNumber(data(1)) Then NumYtics = CInt(data(1))

                            Case "XTIC"
                                If data.Length >= 2 AndAlso Utils.IsValidNumber(data(1)) Then Xtics = CDbl(data(1))

                            Case "YTIC"
                                If data.Length >= 2 AndAlso Utils.IsValidNumber(data(1)) Then Ytics = CDbl(data(1))

                            ' XMIN through YMAX override the extents taken from the last MAP.
                            Case "XMIN"
                                If data.Length >= 2 AndAlso Utils.IsValidNumber(data(1)) Then Xlow = CDbl(data(1))

                            Case "XMAX"
                                If data.Length >= 2 AndAlso Utils.IsValidNumber(data(1)) Then Xhigh = CDbl(data(1))

                            Case "YMIN"
                                If data.Length >= 2 AndAlso Utils.IsValidNumber(data(1)) Then Ylow = CDbl(data(1))

                            Case "YMAX"
                                If data.Length >= 2 AndAlso Utils.IsValidNumber(data(1)) Then Yhigh = CDbl(data(1))

                            ' A bare AXIS uses the accumulated extents. Four numbers give the
                            ' extents in xmin xmax ymin ymax order, and a fifth number is the text
                            ' scale. Any other form is ignored.
                            Case "AXIS"
                                If data.Length = 1 Then
                                    Axis(title, Xannot, Yannot, NumXtics, Xtics, NumYtics, Ytics, Xlow, Ylow, Xhigh, Yhigh)
                                ElseIf data.Length = 5 AndAlso CheckNumericParamsValid(data, New Integer() {1, 2, 3, 4}) Then
                                    Axis(title, Xannot, Yannot, NumXtics, Xtics, NumYtics, Ytics, CDbl(data(1)), CDbl(data(3)), CDbl(data(2)), CDbl(data(4)))
                                ElseIf data.Length = 6 AndAlso CheckNumericParamsValid(data, New Integer() {1, 2, 3, 4, 5}) Then
                                    Axis(title, Xannot, Yannot, NumXtics, Xtics, NumYtics, Ytics, CDbl(data(1)), CDbl(data(3)), CDbl(data(2)), CDbl(data(4)), CDbl(data(5)))
                                End If

                            Case "LABEL"
                                ' The form is LABEL text x y size, with an optional angle that
                                ' defaults to 0.
                                If data.Length = 6 AndAlso CheckNumericParamsValid(data, New Integer() {2, 3, 4, 5}) Then
                                    Label(data(1), CDbl(data(2)), CDbl(data(3)), CDbl(data(4)), CDbl(data(5)))
                                ElseIf data.Length = 5 AndAlso CheckNumericParamsValid(data, New Integer() {2, 3, 4}) Then
                                    Label(data(1), CDbl(data(2)), CDbl(data(3)), CDbl(data(4)), 0)
                                End If

                            Case "SYMBOL"
                                ' The form is SYMBOL code x y size. A sixth token is accepted but
                                ' not read.
                                If (data.Length = 5 Or data.Length = 6) AndAlso CheckNumericParamsValid(data, New Integer() {2, 3, 4}) Then
                                    Symbol(data(1), CDbl(data(2)), CDbl(data(3)), CDbl(data(4)))
                                End If

                            Case "SYMBOLS_START"
                                ' A code alone only changes the symbol used by later symbol
                                ' blocks. Symbol mode starts only when a valid size follows, as in
                                ' SYMBOLS_START A 0.8.
                                If data.Length >= 2 Then
                                    symbol_char = data(1)
                                End If
                                If data.Length >= 3 AndAlso Utils.IsValidNumber(data(2)) Then
                                    symbol_size = CDbl(data(2))
                                    dosymbols = True
                                End If

                            Case "SYMBOLS_END"
                                dosymbols = False

                            ' Clip changes are recorded here and only act while drawing, through
                            ' Clipping and the current page space.
                            Case "CLIPON"
                                Me.ClipOn()

                            Case "CLIPOFF"
                                Me.ClipOff()

                            Case "HRDLIN"
                                If data.Length >= 2 AndAlso Utils.IsValidNumber(data(1)) Then
                                    LineStyle(CInt(data(1)))
                                End If

                            Case "POLYGON"
                                ' The second token must be present, but its value is not read, so
                                ' the filler token written by SaveAsMetafile reads back. An
                                ' optional numeric third token is the fill colour. The data lines
                                ' that follow become the vertices.
                                If data.Length >= 2 Then
                                    If data.Length > 2 AndAlso Utils.IsValidNumber(data(2)) Then polygon_colour = CInt(data(2))
                                    path_point_idx = 0
                                End If
                        End Select
                    End If
                End If
            Loop
        Catch ex As InvalidCastException
            ' Raised by CInt or CDbl on a token that was not checked. The message quotes the line
            ' being processed, and records added before it stay in the list.
            Utils.MessageBoxError("Parameter conversion error loading metafile." & vbCrLf & reply)
        Catch
            Utils.MessageBoxError("Error loading metafile.")
        Finally
            ' The file is closed on every path, including after an error.
            FileClose(filenum)
        End Try
        ' A polygon whose vertices run to the end of the file has no keyword line after it to
        ' close it, so it is added here. This also runs after a caught error.
        If path_point_idx >= 0 Then
            ' Add final path to polygon by default if in path mode.
            If polygon_colour = -1 Then
                Polygon(path, 2)
            Else
                Polygon(path, polygon_colour)
            End If
            path_point_idx = -1
            polygon_colour = -1
            path = New PointD(0) {}
        End If
    End Sub


    ''' <summary>
    ''' Every index in which_params must be below params.Length; each caller checks the token count
    ''' before calling.
    ''' </summary>
    Private Function CheckNumericParamsValid(ByVal params() As String, ByVal which_params() As Integer) As Boolean
        'Used to check that the numeric parameters specified as an array of index values in
        '"which_params()" are all numeric, so that we don't call CDbl() on an invalid 
        'value.
        For i As Integer = 0 To which_params.Length - 1
            If Not Utils.IsValidNumber(params(which_params(i))) Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Writes each record, in list order, as the lines LoadMetafile reads: PSPACE and MAP in xmin
    ''' xmax ymin ymax order, an axis as its setting lines followed by a bare AXIS, a symbol as a
    ''' LABEL whose text starts with |2, and a polygon as a POLYGON line followed by one data line
    ''' per vertex. Point values use the G format, left-aligned in 14 characters. It returns True
    ''' once the loop ends, and exceptions from the file calls propagate.
    ''' </summary>
    Public Function SaveAsMetafile(filename As String) As Boolean

        Dim ThisTextLine As String

        Dim filenum As Integer = FreeFile()
        FileOpen(filenum, filename, OpenMode.Output)

        Dim nextobject As Object
        For Each nextobject In mtafile
            If TypeOf (nextobject) Is MELBEMEXMetafile.Position Then
                Dim nextposition As MELBEMEXMetafile.Position = nextobject
                ThisTextLine = String.Format("POSITN  {0,-14:G}  {1,-14:G}", nextposition.X, nextposition.Y)
                PrintLine(filenum, ThisTextLine)

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Join Then
                Dim nextjoin As MELBEMEXMetafile.Join = nextobject
                ThisTextLine = String.Format("JOIN    {0,-14:G}  {1,-14:G}", nextjoin.X, nextjoin.Y)
                PrintLine(filenum, ThisTextLine)

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.PSpace Then
                Dim nextpspace As MELBEMEXMetafile.PSpace = nextobject
                ThisTextLine = String.Format("PSPACE  {0}  {1}  {2}  {3}", nextpspace.XMin, nextpspace.XMax, nextpspace.YMin, nextpspace.YMax)
                PrintLine(filenum, ThisTextLine)

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Map Then
                Dim nextmap As MELBEMEXMetafile.Map = nextobject
                ThisTextLine = String.Format("MAP  {0}  {1}  {2}  {3}", nextmap.XMin, nextmap.XMax, nextmap.YMin, nextmap.YMax)
                PrintLine(filenum, ThisTextLine)

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Axis Then
                Dim nextaxis As MELBEMEXMetafile.Axis = nextobject
                ThisTextLine = String.Format("TITLE  ""{0}""", nextaxis.Title)
                PrintLine(filenum, ThisTextLine)
                ThisTextLine = String.Format("XANNOT  ""{0}""", nextaxis.XAnnotation)
                PrintLine(filenum, ThisTextLine)
                ThisTextLine = String.Format("YANNOT  ""{0}""", nextaxis.YAnnotation)
                PrintLine(filenum, ThisTextLine)
                ThisTextLine = String.Format("XMIN  {0}", nextaxis.XMin)
                PrintLine(filenum, ThisTextLine)
                ThisTextLine = String.Format("XMAX  {0}", nextaxis.XMax)
                PrintLine(filenum, ThisTextLine)
                ThisTextLine = String.Format("YMIN  {0}", nextaxis.YMin)
                PrintLine(filenum, ThisTextLine)
                ThisTextLine = String.Format("YMAX  {0}", nextaxis.YMax)
                PrintLine(filenum, ThisTextLine)

                ' Tick counts are written only when either is nonzero, and spacings likewise. On
                ' reload, missing lines leave LoadMetafile's defaults of -5 and -6, or whatever
                ' earlier lines set.
                If nextaxis.NumXTicks <> 0 Or nextaxis.NumYTicks <> 0 Then
                    ThisTextLine = String.Format("NXTIC  {0}", nextaxis.NumXTicks)
                    PrintLine(filenum, ThisTextLine)
                    ThisTextLine = String.Format("NYTIC  {0}", nextaxis.NumYTicks)
                    PrintLine(filenum, ThisTextLine)
                End If

                If nextaxis.XTickSpace <> 0 Or nextaxis.YTickSpace <> 0 Then
                    ThisTextLine = String.Format("XTIC  {0}", nextaxis.XTickSpace)
                    PrintLine(filenum, ThisTextLine)
                    ThisTextLine = String.Format("YTIC  {0}", nextaxis.YTickSpace)
                    PrintLine(filenum, ThisTextLine)
                End If

                ' A bare AXIS makes LoadMetafile build the axis from the setting lines just
                ' written.
                ThisTextLine = "AXIS"
                PrintLine(filenum, ThisTextLine)

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Logo Then
                Dim nextlogo As MELBEMEXMetafile.Logo = nextobject
                ' The quoted version lands in the fifth token position, which LoadMetafile passes
                ' to Logo as version text.
                If nextlogo.HasVersion Then
                    ThisTextLine = String.Format("LOGO  {0}  {1}  {2} ""{3}""", nextlogo.X, nextlogo.Y, nextlogo.Size, nextlogo.Version)
                Else
                    ThisTextLine = String.Format("LOGO  {0}  {1}  {2}", nextlogo.X, nextlogo.Y, nextlogo.Size)
                End If
                PrintLine(filenum, ThisTextLine)

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Label Then
                Dim nextlabel As MELBEMEXMetafile.Label = nextobject
                ' Text is quoted and the angle is always written, so reload takes the six-token
                ' LABEL form.
                ThisTextLine = String.Format("LABEL  ""{0}""  {1}  {2}  {3}  {4}", nextlabel.Text, nextlabel.X, nextlabel.Y, nextlabel.Size, nextlabel.Angle)
                PrintLine(filenum, ThisTextLine)

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Clipping Then
                If CType(nextobject, MELBEMEXMetafile.Clipping).Status Then
                    PrintLine(filenum, "CLIPON")
                Else
                    PrintLine(filenum, "CLIPOFF")
                End If

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.LineStyle Then
                PrintLine(filenum, String.Format("HRDLIN  {0}", CType(nextobject, MELBEMEXMetafile.LineStyle).Style))

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Polygon Then
                Dim nextpoly As MELBEMEXMetafile.Polygon = nextobject
                ' The filler in the second position satisfies LoadMetafile's POLYGON token count
                ' without being read; the colour follows it.
                PrintLine(filenum, String.Format("POLYGON  ?????  {0}", nextpoly.Colour))
                For Each point As PointD In nextpoly.Points
                    PrintLine(filenum, String.Format("{0,-14:G}  {1,-14:G}", point.X, point.Y))
                Next
            End If
        Next

        FileClose(filenum)
        Return True
    End Function

    ''' <summary>
    ''' Same rendering as CopyBitmapToClipboard but at a chosen width, saved in the given image
    ''' format. It returns True, and errors from Save propagate.
    ''' </summary>
    Public Function SaveAsBitmap(ByVal filename As String, ByVal format As System.Drawing.Imaging.ImageFormat, ByVal width As Integer) As Boolean
        Dim bmpHeight As Integer = width / 1.3F 'A4 format + legend

        Dim b As Bitmap = New Bitmap(width, bmpHeight, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(b)
        g.Clear(Color.White)
        DrawGraphics(g, 0, 0, width, bmpHeight)
        b.Save(filename, format)

        g.Dispose()
        b.Dispose()
        Return True
    End Function

    'Redefine control's Text property so that it is threadsafe.
    ' http://www.codeproject.com/Articles/37642/Avoiding-InvokeRequired
    Public Sub SetText(ByVal [Text] As String)
        ' InvokeRequired required oompares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.InvokeRequired Then
            ' Invoke blocks until the UI thread has run SetText again. There InvokeRequired is
            ' False, so the caption is set directly.
            Dim setTextDel As New SetTextDelegate(AddressOf SetText)
            Me.Invoke(setTextDel, New Object() {[Text]})
        Else
            Me.Text = [Text]
        End If
    End Sub

    ''' <summary>
    ''' Replays the whole record list into the off-screen buffer, then refreshes GraphicsArea so its
    ''' Paint handler copies the buffer to the screen. Calls from other threads are passed to the UI
    ''' thread with a synchronous Invoke. Zero-sized areas are skipped because no buffer is
    ''' allocated for them.
    ''' </summary>
    Public Overrides Sub Refresh()
        ' http://www.codeproject.com/Articles/37642/Avoiding-InvokeRequired
        If Me.InvokeRequired Then
            Dim refreshDel As New RefreshDelegate(AddressOf Refresh)
            Me.Invoke(refreshDel, New Object() {})
        Else
            If Me.GraphicsArea.ClientSize.Height > 0 And Me.GraphicsArea.ClientSize.Width > 0 Then
                DrawGraphics(GraphicsBuffer.Graphics(), 0, 0, GraphicsArea.ClientSize.Width, GraphicsArea.ClientSize.Height)
                GraphicsArea.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inverse of UserToMELBEMEX using the first axis's cached PSpace and Map; page 0.63 with the
    ''' mapping above gives back 5. It tests the AxisMap field rather than its parameters, so it
    ''' should be passed AxisPSpace and AxisMap.
    ''' </summary>
    Private Function MELBEMEXToUser(ByVal MELBEMEXPoint As PointD, ByVal UserPSpace As MELBEMEXMetafile.PSpace, ByVal UserMap As MELBEMEXMetafile.Map) As PointD
        Dim UserPoint As PointD
        If Me.AxisMap IsNot Nothing Then
            'If we have a mapping to the original Axis coords (the first Axis plotted
            'in this graph, then the following transformation will reverse the mapping
            'from Axis units to MELBEMEX units and will allow the current mouse position
            'to be displayed in terms of where the user originally specified the first
            'axis should be plotted.
            UserPoint.X = (MELBEMEXPoint.X - UserPSpace.XMin) * _
              UserMap.Width / UserPSpace.Width + UserMap.XMin
            UserPoint.Y = (MELBEMEXPoint.Y - UserPSpace.YMin) * _
              UserMap.Height / UserPSpace.Height + UserMap.YMin
        Else
            UserPoint = MELBEMEXPoint
        End If
        Return UserPoint

    End Function

    ''' <summary>
    ''' Converts a picture-box pixel back to page units and must stay the exact inverse of
    ''' MELBEMEXToDevice, except that the origin here is the control's own (0, 0). The page is 1.3
    ''' units wide and 1 high. It is scaled by the smaller of width / 1.3 and height, and centred
    ''' along the other direction. Example: a 648 x 516 client area becomes 643 x 511 after the
    ''' 5-pixel allowance, the scale is 643 / 1.3 = 494.6 pixels per unit, and 8.2 spare pixels sit
    ''' above and below, so pixel (2, 504.8) maps to (0, 0).
    ''' </summary>
    Public Function DeviceToMELBEMEX(ByVal DevicePoint As PointD, ByVal dev_size As Size) As PointD

        'Make allowance for the pixels between the edge of the picturebox control 
        'and the graph area.
        dev_size.Width = dev_size.Width - 5
        dev_size.Height = dev_size.Height - 5

        Dim MELBEMEXPoint As New PointD
        'The Device Coordinate is in pixels. Transform it to the MELBEMEX page size
        Dim w_dbl As Double = dev_size.Width / 1.3
        Dim h_dbl As Double = dev_size.Height
        ' Uses the same branch test as MELBEMEXToDevice, so for a given size a pixel and its page
        ' point always take matching branches.
        If w_dbl < h_dbl Then
            'Width is the minimum value, there are spare pixels at top and bottom
            MELBEMEXPoint.X = (DevicePoint.X - 2) / w_dbl
            MELBEMEXPoint.Y = (2 + dev_size.Height - DevicePoint.Y - (dev_size.Height - w_dbl) / 2) / w_dbl
        Else
            'Height  is the minimum value but logically this will always be greater than the width
            'unless the app allows unrealistic resizing of the form.
            MELBEMEXPoint.X = (DevicePoint.X - 2 - (dev_size.Width - 1.3 * h_dbl) / 2) / h_dbl
            MELBEMEXPoint.Y = (2 + dev_size.Height - DevicePoint.Y) / h_dbl
        End If
        Return MELBEMEXPoint
    End Function

    ''' <summary>
    ''' Maps a user point through CurrentMap onto CurrentPSpace, linearly and separately per axis.
    ''' Example: Map X 0..10 onto PSpace X 0.13..1.13 sends 5 to 1.0 * (5 - 0) / 10 + 0.13 = 0.63.
    ''' Both fields are Nothing outside DrawGraphics, so this only works during a draw. A zero-width
    ''' or zero-height map gives infinite or NaN values, since Double division does not throw.
    ''' </summary>
    Private Function UserToMELBEMEX(ByVal UserPoint As PointD) As PointD
        'Convert a position in user units to MELBEMEX units. The conversion 
        'factor is determined by how big  (in terms of MELBEMEX page units)
        'the user-defined CurrentPSpace is and by how these values map
        'onto what has been defined for the user's coordinates in the PSpace.
        Dim MELBEMEXPoint As PointD

        MELBEMEXPoint.X = CurrentPSpace.Width * (UserPoint.X - CurrentMap.XMin) / _
          CurrentMap.Width + CurrentPSpace.XMin
        MELBEMEXPoint.Y = CurrentPSpace.Height * (UserPoint.Y - CurrentMap.YMin) / _
          CurrentMap.Height + CurrentPSpace.YMin

        Return MELBEMEXPoint

    End Function

    ''' <summary>
    ''' Reads DeviceWidth, DeviceHeight, DeviceOrigX and DeviceOrigY, which DrawGraphics sets at its
    ''' start and zeroes at its end, so this is only meaningful during a draw. Device Y grows
    ''' downward, so page Y is subtracted from the bottom edge; any change here has to be mirrored
    ''' in DeviceToMELBEMEX.
    ''' </summary>
    Private Function MELBEMEXToDevice(ByVal melbemex_point As PointD) As PointD
        'Convert a position in MELBEMEX units to Device units (or pixels). The
        'way DeviceScale is calculated means that this conversion function will
        'work whether the Device is the screen or whether it is a Printer object.
        Dim device_point As New PointD

        ' Uses the same 5-pixel allowance and 2-pixel inset as DeviceToMELBEMEX. Example: a 1305 x
        ' 1005 area at (0, 0) gives w = 1300 and h = 1000, so both scales are 1000, and the else
        ' branch maps page (0.63, 0.5) to pixel (632, 502).
        Dim w As Integer = DeviceWidth - 5
        Dim h As Integer = DeviceHeight - 5

        Dim w_dbl As Double = w / 1.3
        Dim h_dbl As Double = h
        ' The narrower dimension sets the scale, and the spare pixels of the other dimension are
        ' split evenly to centre the page.
        If w_dbl < h_dbl Then
            device_point.X = DeviceOrigX + 2 + melbemex_point.X * w_dbl
            device_point.Y = DeviceOrigY + 2 - melbemex_point.Y * w_dbl - (h - w_dbl) / 2 + h
        Else
            device_point.X = DeviceOrigX + 2 + melbemex_point.X * h_dbl + (w - 1.3 * h_dbl) / 2
            device_point.Y = DeviceOrigY + 2 - melbemex_point.Y * h_dbl + h
        End If

        Return device_point
    End Function

    ''' <summary>
    ''' Replays every record in list order onto g, within the rectangle at (xorig, yorig) of size w
    ''' by h. It first resets the shared drawing state, then interprets each record: Position and
    ''' Join build paths, PSpace and Map change the transforms, Axis, Logo, Label and Polygon draw,
    ''' and Clipping and LineStyle change state. The window buffer, the bitmaps and the printer all
    ''' come through here.
    ''' </summary>
    Public Sub DrawGraphics(ByVal g As Graphics, ByVal xorig As Integer, ByVal yorig As Integer, ByVal w As Integer, ByVal h As Integer, Optional DeviceIsPrinter As Boolean = False)
        Dim DeviceScaleX, DeviceScaleY As Double
        Dim axis_count As Integer = 0

        CurrentPSpace = New MELBEMEXMetafile.PSpace
        CurrentMap = New MELBEMEXMetafile.Map

        DeviceWidth = w
        DeviceHeight = h
        DeviceOrigX = xorig
        DeviceOrigY = yorig

        CurrentGraphics = g
        CurrentGraphicsIsPrinter = DeviceIsPrinter
        ' Clipping(False) resets any clip left on a reused Graphics, such as the buffer's, from
        ' the previous draw before anything new is drawn.
        Clipping(False)
        g.Clear(Color.White)

        ' Line style and width are reset each pass so state from the previous replay does not
        ' carry over. The width is 0.5 or 2.0 depending on Settings.LinesThin.
        CurrentLineStyle = 1
        If Settings.LinesThin Then
            CurrentLineWidth = 0.5
        Else
            CurrentLineWidth = 2.0
        End If


        Dim path As PointD() = New PointD(1) {}
        Dim StringFormat As New StringFormat

        g.TextRenderingHint = TextRenderingHint.AntiAlias
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Example: w = 1300 and h = 800 give min(1000, 800) = 800 pixels per page unit.
        DeviceScaleX = w / 1.3
        DeviceScaleY = h
        DeviceScale = Math.Min(DeviceScaleX, DeviceScaleY)

        Dim nextlabel As MELBEMEXMetafile.Label
        Dim nextaxis As MELBEMEXMetafile.Axis
        Dim nextmap As MELBEMEXMetafile.Map
        Dim nextpspace As MELBEMEXMetafile.PSpace
        Dim nextjoin As MELBEMEXMetafile.Join
        Dim nextposition As MELBEMEXMetafile.Position
        Dim nextlogo As MELBEMEXMetafile.Logo
        Dim current_pos, to_pos As PointD
        Dim nextobject As Object
        Dim in_join As Boolean = False
        For Each nextobject In mtafile
            ' A pending path is stroked before the next non-Join record is handled. It therefore
            ' uses the line style in force while it was built, even when that next record is a
            ' LineStyle change.
            If in_join And Not TypeOf (nextobject) Is MELBEMEXMetafile.Join Then
                'Draw the current path
                DrawCurrentPath()
                in_join = False
            End If
            If TypeOf (nextobject) Is MELBEMEXMetafile.Position Then
                nextposition = nextobject
                current_pos.X = nextposition.X : current_pos.Y = nextposition.Y

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Join Then
                nextjoin = nextobject
                to_pos.X = nextjoin.X : to_pos.Y = nextjoin.Y
                ' A Join back onto the current point draws a dot instead of a zero-length segment,
                ' and the path is not marked pending.
                If to_pos.Equals(current_pos) Then
                    DrawPoint(current_pos)
                Else
                    AddLineToCurrentPath(current_pos, to_pos)
                    current_pos = to_pos
                    in_join = True
                End If
            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.PSpace Then
                nextpspace = nextobject
                CurrentPSpace.Define(nextpspace.XMin, nextpspace.YMin, nextpspace.XMax, nextpspace.YMax)
                ' A new page space is clipped to at once only when clipping is already on.
                If ClippingStatus = True Then Clipping(True)

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Map Then
                nextmap = nextobject
                CurrentMap.Define(nextmap.XMin, nextmap.YMin, nextmap.XMax, nextmap.YMax)
                ' Every Map record turns clipping on, to the current page space rather than to the
                ' map. After a MAP, drawing stays inside the page space until a CLIPOFF.
                Clipping(True)

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Axis Then
                nextaxis = nextobject
                axis_count += 1
                DrawAxis(nextaxis)

                'If this is the first Axis plotted on the graph, then cache
                'the current PSpace and Map for later use by the status bar
                'coordinate updating functions.
                If axis_count = 1 Then
                    ' Cloned after DrawAxis, which leaves CurrentMap set to the axis's real user
                    ' range, so the cache maps page points back to the units the axis shows. Any
                    ' later axis clears the cache.
                    AxisPSpace = CurrentPSpace.Clone()
                    AxisMap = CurrentMap.Clone()
                Else
                    AxisPSpace = Nothing
                    AxisMap = Nothing
                End If

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Logo Then
                nextlogo = nextobject
                DrawLogo(New PointD(nextlogo.X, nextlogo.Y), nextlogo.Size, nextlogo.HasVersion, nextlogo.Version)

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Label Then
                nextlabel = nextobject
                ' Symbols are stored as labels whose text starts with |2, so they arrive here too,
                ' and DrawString passes them on to DrawSymbol.
                DrawString(Trim(nextlabel.Text), New PointD(nextlabel.X, nextlabel.Y), nextlabel.Size, nextlabel.Angle)

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Clipping Then
                If CType(nextobject, MELBEMEXMetafile.Clipping).Status Then
                    Clipping(True)
                Else
                    Clipping(False)
                End If

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.LineStyle Then
                CurrentLineStyle = CType(nextobject, MELBEMEXMetafile.LineStyle).Style

            ElseIf TypeOf (nextobject) Is MELBEMEXMetafile.Polygon Then
                Dim nextpolygon As MELBEMEXMetafile.Polygon
                nextpolygon = nextobject
                DrawPolygon(nextpolygon.Points, nextpolygon.Colour)
            End If
        Next

        ' A run of Joins at the end of the list has no later record to trigger its stroke.
        If in_join Then
            'End of Draw, Draw the current path
            DrawCurrentPath()
            in_join = False
        End If

        ' Cleared so the transforms are not used outside a draw; DeviceToMELBEMEX does not depend on
        ' these fields.
        CurrentPSpace = Nothing
        CurrentMap = Nothing
        DeviceWidth = 0
        DeviceHeight = 0
        DeviceScale = 0

        ' The Graphics belongs to the caller, whether buffer, bitmap or print page, so only the
        ' reference is dropped and it is not disposed here.
        CurrentGraphics = Nothing

    End Sub

#Region "Low level display functions"
    ''' <summary>
    ''' Marks a single point as a quarter-pixel square, after the same user-to-page-to-device
    ''' conversion as every other shape.
    ''' </summary>
    Private Sub DrawPoint(ByVal Position As PointD)
        Dim RectPen As New Pen(Color.Black, 0.5)
        Position = UserToMELBEMEX(Position)
        Position = MELBEMEXToDevice(Position)
        '+/- 0.125 because 0.25 = 1 pixel at typical screen resolutions
        'The resolution of all printers we are likely to use is an integer multiple
        'of 96 dpi so this should give an accurate ( # of printer pixels) value
        CurrentGraphics.DrawRectangle(RectPen, CSng(Position.X - 0.125), CSng(Position.Y - 0.125), 0.25F, 0.25F)
        RectPen.Dispose()
    End Sub

    ''' <summary>
    ''' Strokes and empties CurrentPath. In coloured mode the line style is used as a GetColour
    ''' index with a solid line. In black-and-white mode, styles 2 to 6 select a custom dash whose
    ''' on and off lengths GDI+ measures in pen widths (style 3 draws 2 widths and skips 6); other
    ''' styles are solid.
    ''' </summary>
    Private Sub DrawCurrentPath()
        Dim LinePen As Pen
        If Settings.UseColouredLines Then
            LinePen = New Pen(GetColour(CurrentLineStyle), CurrentLineWidth)
        Else
            LinePen = New Pen(Color.Black, CurrentLineWidth)

            Dim LinePattern(1) As Single
            Select Case CurrentLineStyle
                Case 2
                    LinePattern(0) = 2.0 : LinePattern(1) = 3.0
                Case 3
                    LinePattern(0) = 2.0 : LinePattern(1) = 6.0
                Case 4
                    LinePattern(0) = 6.0 : LinePattern(1) = 3.0
                Case 5
                    LinePattern(0) = 6.0 : LinePattern(1) = 8.0
                Case 6
                    LinePattern(0) = 12.0 : LinePattern(1) = 3.0
                Case Else
                    LinePattern(0) = 1.0 : LinePattern(1) = 1.0
            End Select
            If CurrentLineStyle > 1 And CurrentLineStyle <= 6 Then
                LinePen.DashStyle = Drawing2D.DashStyle.Custom
                LinePen.DashPattern = LinePattern
            End If
        End If
        LinePen.EndCap = System.Drawing.Drawing2D.LineCap.Round
        LinePen.StartCap = System.Drawing.Drawing2D.LineCap.Round
        LinePen.MiterLimit = 1.0

        ' An OverflowException while stroking is swallowed, and Finally still empties the path so
        ' those segments do not reappear in the next stroke.
        Try
            CurrentGraphics.DrawPath(LinePen, CurrentPath)

        Catch v As OverflowException
            'draw path raises exception to a Win32Exception with error 5662
            'in figure 4........
        Finally
            CurrentPath.Reset()
            LinePen.Dispose()
        End Try



    End Sub

    Private Sub AddLineToCurrentPath(ByVal PositionFrom As PointD, ByVal PositionTo As PointD)
        'Converts both user positions to device coordinates and adds the line
        'between them to the current path.
        Dim FromPixels As PointD = PositionFrom
        Dim ToPixels As PointD = PositionTo

        FromPixels = UserToMELBEMEX(FromPixels)
        FromPixels = MELBEMEXToDevice(FromPixels)
        ToPixels = UserToMELBEMEX(ToPixels)
        ToPixels = MELBEMEXToDevice(ToPixels)
        ' AddLine connects to the end of the figure already in the path, so consecutive joins form
        ' one continuous line.
        CurrentPath.AddLine(FromPixels.ToPointF(), ToPixels.ToPointF())
    End Sub

    ''' <summary>
    ''' Adds a segment from Position by an offset given in user units. The offset is added before
    ''' any conversion.
    ''' </summary>
    Private Sub AddLineToCurrentPath(ByVal Position As PointD, ByVal Dist As SizeD)
        Dim FromPixels As PointD = Position
        Dim ToPixels As PointD
        ToPixels.X = Position.X + Dist.Width
        ToPixels.Y = Position.Y + Dist.Height
        AddLineToCurrentPath(FromPixels, ToPixels)
    End Sub

    ''' <summary>
    ''' Static locals hold the previous point between calls, separately for each form instance. A
    ''' call with FirstPoint = True only records the start. Each later call adds a segment from the
    ''' previous point and moves the start to the new one.
    ''' </summary>
    Private Sub AddPointToCurrentPath(ByVal XPos As Double, ByVal YPos As Double, _
            Optional ByVal FirstPoint As Boolean = False)
        Static FirstX, FirstY As Double

        If FirstPoint = True Then
            FirstX = XPos : FirstY = YPos
            Exit Sub
        End If

        Dim FirstPosition, SecondPosition As PointD
        FirstPosition.X = FirstX : FirstPosition.Y = FirstY
        SecondPosition.X = XPos : SecondPosition.Y = YPos
        AddLineToCurrentPath(FirstPosition, SecondPosition)
        FirstX = XPos : FirstY = YPos
    End Sub


    ''' <summary>
    ''' Adds a segment between each neighbouring pair of points and strokes them at once with the
    ''' current style. With fewer than two points, an empty path is stroked.
    ''' </summary>
    Private Sub DrawPath(ByVal path() As PointD)
        Dim PointNo As Integer
        Dim Point1, Point2 As PointD

        For PointNo = 0 To path.Length - 2
            Point1 = path(PointNo)
            Point2 = path(PointNo + 1)
            AddLineToCurrentPath(Point1, Point2)
        Next
        DrawCurrentPath()
    End Sub

    ''' <summary>
    ''' Strokes one segment at once instead of adding it to CurrentPath. The colour comes straight
    ''' from the line-style number through GetColour, with no dash pattern.
    ''' </summary>
    Private Sub DrawLine(ByVal PositionFrom As PointD, ByVal PositionTo As PointD)
        Dim LineWidth As Single = CurrentLineWidth
        Dim FromPixels As PointD = PositionFrom
        Dim ToPixels As PointD = PositionTo
        Dim LinePen As New Pen(GetColour(CurrentLineStyle), LineWidth)

        FromPixels = UserToMELBEMEX(FromPixels)
        FromPixels = MELBEMEXToDevice(FromPixels)
        ToPixels = UserToMELBEMEX(ToPixels)
        ToPixels = MELBEMEXToDevice(ToPixels)
        CurrentGraphics.DrawLine(LinePen, FromPixels.ToPointF(), ToPixels.ToPointF())
        LinePen.Dispose()
    End Sub

    ''' <summary>
    ''' Draws from Position by an offset in user units, added before conversion.
    ''' </summary>
    Private Sub DrawLine(ByVal Position As PointD, ByVal Dist As SizeD)
        Dim FromPixels As PointD = Position
        Dim ToPixels As PointD
        ToPixels.X = Position.X + Dist.Width
        ToPixels.Y = Position.Y + Dist.Height
        DrawLine(FromPixels, ToPixels)
    End Sub

    ''' <summary>
    ''' Fills and then outlines the polygon after converting each vertex to pixels. In coloured mode
    ''' the fill is the light version of colour Col; otherwise it is a 10 percent black hatch on
    ''' white. The outline colour comes from the current line style, not from Col.
    ''' </summary>
    Private Sub DrawPolygon(ByVal Points() As MELBEMEX.PointD, ByVal Col As Integer)
        Dim LineWidth As Single = CurrentLineWidth
        Dim LinePen As New Pen(GetColour(CurrentLineStyle), LineWidth)
        LinePen.EndCap = System.Drawing.Drawing2D.LineCap.Round
        LinePen.StartCap = System.Drawing.Drawing2D.LineCap.Round
        LinePen.MiterLimit = 1.0

        Dim BrushType As Brush
        If Settings.UseColouredLines Then
            BrushType = New SolidBrush(GetColour(Col, True))
        Else
            BrushType = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent10, Color.Black, Color.White)
        End If

        Dim PixelPoints(0 To Points.Length - 1) As PointF
        For i As Integer = 0 To PixelPoints.Length - 1
            Dim p As PointD = UserToMELBEMEX(Points(i))
            PixelPoints(i) = MELBEMEXToDevice(p).ToPointF()
        Next

        ' Fill and outline share the Try, so an overflow during the fill skips the outline. Pen
        ' and brush are disposed either way.
        Try
            CurrentGraphics.FillPolygon(BrushType, PixelPoints)
            CurrentGraphics.DrawPolygon(LinePen, PixelPoints)
        Catch v As OverflowException
            'draw path raises exception to a Win32Exception with error 5662
            'in figure 4........
        Finally
            LinePen.Dispose()
            BrushType.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Draws one of the lettered or numbered marker shapes as filled glyph outlines from the symbol
    ''' fonts named in each case, centred on the point. Only the first character of the code counts,
    ''' and case is ignored. Codes not listed draw nothing, and an empty code raises an exception
    ''' from Substring. Some codes overlay a second glyph, shifted or scaled per case.
    ''' </summary>
    Private Sub DrawSymbol(ByVal Symbol As String, ByVal Position As PointD, ByVal SymbolSize As Double)
        Dim SecondXShift, SecondYShift As Double
        Dim SymbolLetter As String = ""
        Dim SymbolSecondLetter As String = ""
        Dim WingDingPrintFont As String = ""
        Dim SecondFontPrint As String = ""
        Dim VScale1 As Single = 1.0
        Dim VScale2 As Single = 1.0

        Position = UserToMELBEMEX(Position)
        Position = MELBEMEXToDevice(Position)

        'Save the actual first letter of the symbol parameter
        Symbol = Symbol.Substring(0, 1)

        'Scale the character size according to the current graph area size 
        '- always keeping it the same fraction of the A4 height
        Dim ScaledSize As Double = SymbolSize * (CurrentPSpace.YMax - CurrentPSpace.YMin) * DeviceScale * 0.04

        ' Size example: SymbolSize 0.5 in a page space 0.835 high, with DeviceScale 800, gives 0.5
        ' * 0.835 * 800 * 0.04 = 13.36, so symbols grow with both the page space and the window.
        Select Case Symbol.ToUpper()
            Case "A"
                SymbolLetter = Chr(167)   'upward point triangle (wingdings)
                WingDingPrintFont = "Wingdings 2"
            Case "B"
                SymbolLetter = Chr(157) 'Diamond
                WingDingPrintFont = "Wingdings 2"
            Case "C"
                SymbolSecondLetter = "r"
                SecondFontPrint = "Wingdings 3"
                SymbolLetter = Chr(172)  'Black up arrow
                WingDingPrintFont = "Wingdings 2"
                SecondXShift = 0
                SecondYShift = 0.1443376F
            Case "D"
                SymbolLetter = Chr(176)   'Small box with cross
                WingDingPrintFont = "Wingdings 2"
            Case "E"
                SymbolLetter = Chr(206) 'Solid box
                WingDingPrintFont = "Wingdings 2"
            Case "F"
                SymbolLetter = Chr(199) 'Solid triangle
                WingDingPrintFont = "Wingdings 2"
            Case "G"
                SymbolSecondLetter = "s"
                SecondFontPrint = "Wingdings 3"
                SymbolLetter = Chr(172)  'black down arrow
                WingDingPrintFont = "Wingdings 2"
                SecondXShift = 0
                SecondYShift = -0.1443376F
            Case "H"
                SymbolLetter = "Y"  'star - Ystar  (wingdings)
                WingDingPrintFont = "Wingdings"
            Case "I"
                SymbolLetter = Chr(178) 'circle (wingdings)
                WingDingPrintFont = "Wingdings"
            Case "J"
                SymbolLetter = Chr(219) 'Solid Circle (wingdings2)
                WingDingPrintFont = "Wingdings 2"
            Case "K"
                SymbolLetter = "S"
                WingDingPrintFont = "Wingdings 2"
            Case "L"
                SymbolLetter = Chr(179) 'hexagon  (wingdings)
                WingDingPrintFont = "Wingdings"
            Case "M"
                SymbolLetter = "i" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "N"
                SymbolLetter = "j" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "O"
                SymbolLetter = "k" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "P"
                SymbolLetter = "l" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "Q"
                SymbolSecondLetter = Chr(162)
                SecondFontPrint = "Wingdings"
                VScale2 = 0.7
                SymbolLetter = Chr(206)
                WingDingPrintFont = "Wingdings 2"
            Case "R"
                SymbolLetter = Chr(224) 'Cross
                WingDingPrintFont = "Wingdings 2"
            Case "S"
                SymbolSecondLetter = "v"
                SecondFontPrint = "Wingdings 3"
                SymbolLetter = Chr(172) 'black left arrow
                WingDingPrintFont = "Wingdings 2"
                SecondXShift = 0.1443376F
                SecondYShift = 0
            Case "T"
                SymbolSecondLetter = "w"
                SecondFontPrint = "Wingdings 3"
                SymbolLetter = Chr(172) 'black right arrow 
                WingDingPrintFont = "Wingdings 2"
                SecondXShift = -0.1443376F
                SecondYShift = 0
            Case "U"
                SymbolLetter = Chr(199) 'Solid triangle
                WingDingPrintFont = "Wingdings 2"
                SymbolSecondLetter = Chr(176) 'Small box with cross
                SecondFontPrint = "Wingdings 2"
            Case "V"
                SymbolLetter = Chr(162)
                WingDingPrintFont = "Wingdings"
                VScale1 = 0.7
                SymbolSecondLetter = Chr(199) 'Solid triangle
                SecondFontPrint = "Wingdings 2"
            Case "W"
                SymbolLetter = "X"  ' * - X star (wingdings)
                WingDingPrintFont = "Wingdings"
                VScale1 = 1.3
            Case "X"
                SymbolLetter = Chr(246) 'cross (wingdings)
                WingDingPrintFont = "Wingdings 2"
            Case "Y"
                SymbolLetter = Chr(172)
                WingDingPrintFont = "Wingdings"
                VScale1 = 1.1
            Case "Z"
                SymbolLetter = "v"
                WingDingPrintFont = "Wingdings"
                VScale1 = 1.1
            Case "0"
                SymbolLetter = "i" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "1"
                SymbolLetter = "j" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "2"
                SymbolLetter = "k" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "3"
                SymbolLetter = "l" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "4"
                SymbolLetter = "m" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "5"
                SymbolLetter = "n" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "6"
                SymbolLetter = "o" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "7"
                SymbolLetter = "p" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "8"
                SymbolLetter = "q" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
            Case "9"
                SymbolLetter = "r" 'Variations of split disk
                WingDingPrintFont = "Wingdings 2"
        End Select


        'In complex fonts, the normally displayable characters (ASCII 32 - 128) get
        'displayed differently relative to their base line than normal. The symbol
        'is therefore centred on the position using the bounds of its outline.
        If Not SymbolLetter = "" Then
            Dim StringFormat As New StringFormat(StringFormat.GenericTypographic)
            Dim path As New System.Drawing.Drawing2D.GraphicsPath()
            Dim Matrix As New System.Drawing.Drawing2D.Matrix
            Dim Font As New Font(WingDingPrintFont, VScale1 * CSng(ScaledSize))
            ' Dividing by 0.75 turns the font's point size into pixels at 96 dpi, the unit
            ' AddString expects for its em size.
            path.AddString(SymbolLetter, Font.FontFamily, 0, Font.Size / 0.75F, New PointF(0, 0), StringFormat)
            Dim rect As RectangleF = path.GetBounds
            ' Moves the centre of the glyph's outline bounds onto the target pixel. For bounds
            ' starting at x = 3 with width 10, the shift is Position.X - 8.
            Matrix.Translate(CSng(Position.X - rect.X - rect.Width / 2), CSng(Position.Y - rect.Y - rect.Height / 2))
            path.Transform(Matrix)
            CurrentGraphics.FillPath(Brushes.Black, path)


            Font.Dispose()

            ' Reset empties the path and sets the matrix back to identity so both can be reused
            ' for the second glyph.
            path.Reset()
            Matrix.Reset()

            If Not SymbolSecondLetter = "" Then
                Dim SecondFont As New Font(SecondFontPrint, VScale2 * CSng(ScaledSize))
                path.AddString(SymbolSecondLetter, SecondFont.FontFamily, 0, SecondFont.Size / 0.75F, New PointF(0, 0), StringFormat)
                rect = path.GetBounds

                ' The second glyph is centred the same way, then offset by SecondXShift times its
                ' bounds height and SecondYShift times its bounds width. Positive values move it
                ' left and up in device space.
                Matrix.Translate(CSng(Position.X - rect.X - rect.Width / 2 - rect.Height * SecondXShift), CSng(Position.Y - rect.Y - rect.Height / 2 - rect.Width * SecondYShift))
                path.Transform(Matrix)
                CurrentGraphics.FillPath(Brushes.Black, path)
                SecondFont.Dispose()
            End If
            path.Dispose()
            Matrix.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Draws a fixed outline figure in a box around LogoCentre by temporarily replacing the page
    ''' space and map, then restores them. LogoCentre and Size are taken as page units whatever the
    ''' current map is. The box is Size wide and 1.1 * Size high, and the map is 0 to 6.4 by -1.34
    ''' to 5.7, the units of the hard-coded outlines. Example: centre (0.03, 0.03) with size 0.05
    ''' gives page space x -0.005 to 0.055 and y 0.005 to 0.06.
    ''' </summary>
    Private Sub DrawLogo(ByVal LogoCentre As PointD, ByVal Size As Double, ByVal AddVersion As Boolean, ByVal Version As String)
        ' Clones are needed because Define below changes CurrentPSpace and CurrentMap in place;
        ' assigning the clones back at the end undoes that.
        Dim OldPSpace As MELBEMEXMetafile.PSpace = CurrentPSpace.Clone()
        Dim OldMap As MELBEMEXMetafile.Map = CurrentMap.Clone()
        Dim OldLineStyle As Integer
        Dim PSpaceMin, PSpaceMax, MapMin, MapMax As PointD

        'Need to set up PSpace and Map appropriately and then redefined them at the
        'end of this sub.
        PSpaceMin.X = LogoCentre.X - 0.5 * Size
        PSpaceMin.Y = LogoCentre.Y - 0.5 * Size
        PSpaceMax.X = LogoCentre.X + 0.5 * Size
        PSpaceMax.Y = LogoCentre.Y + 0.6 * Size
        CurrentPSpace.Define(PSpaceMin.X, PSpaceMin.Y, PSpaceMax.X, PSpaceMax.Y)

        MapMin.X = 0 : MapMin.Y = -1.34
        MapMax.X = 6.4 : MapMax.Y = 5.7
        CurrentMap.Define(MapMin.X, MapMin.Y, MapMax.X, MapMax.Y)

        ClippingStatus = False
        OldLineStyle = CurrentLineStyle


        Dim LogoPath() As PointD

        ' With version text the frame covers the whole map, including the strip below y = 0 where
        ' the text goes. Without it the frame starts at y = 0.
        If AddVersion Then
            LogoPath = New PointD() {New PointD(MapMin.X, MapMin.Y), _
                                      New PointD(MapMax.X, MapMin.Y), _
                                      New PointD(MapMax.X, MapMax.Y), _
                                      New PointD(MapMin.X, MapMax.Y), _
                                      New PointD(MapMin.X, MapMin.Y)}
            DrawPath(LogoPath)
        Else
            LogoPath = New PointD() {New PointD(0, 0), _
                                      New PointD(MapMax.X, 0), _
                                      New PointD(MapMax.X, MapMax.Y), _
                                      New PointD(0, MapMax.Y), _
                                      New PointD(0, 0)}
            DrawPath(LogoPath)
        End If


        'Now plot the actual logo

        LogoPath = New PointD() {New PointD(0.5, 0.5), _
                                  New PointD(0.5, 5.2), _
                                  New PointD(0.7, 5.17), _
                                  New PointD(0.95, 5.12), _
                                  New PointD(1.2, 5.02), _
                                  New PointD(1.45, 4.9), _
                                  New PointD(1.7, 4.7), _
                                  New PointD(1.95, 4.5), _
                                  New PointD(2.25, 4.2), _
                                  New PointD(2.45, 3.95), _
                                  New PointD(2.6, 3.7), _
                                  New PointD(2.75, 3.4), _
                                  New PointD(2.95, 2.95), _
                                  New PointD(3.2, 2.1), _
                                  New PointD(3.4, 2.58), _
                                  New PointD(3.6, 2.88), _
                                  New PointD(4, 3.3), _
                                  New PointD(4.4, 3.6), _
                                  New PointD(4.8, 3.85), _
                                  New PointD(5.3, 4.03), _
                                  New PointD(5.7, 4.1), _
                                  New PointD(5.9, 4.1), _
                                  New PointD(5.9, 0.5)}
        DrawPath(LogoPath)

        LogoPath = New PointD() {New PointD(0.8, 1.9), _
                                  New PointD(3, 1.9)}
        DrawPath(LogoPath)

        LogoPath = New PointD() {New PointD(1.4, 1.9), _
                                  New PointD(1.4, 0.5)}
        DrawPath(LogoPath)

        LogoPath = New PointD() {New PointD(3.4, 1.9), _
                                  New PointD(5.6, 1.9)}
        DrawPath(LogoPath)

        LogoPath = New PointD() {New PointD(4, 1.9), _
                                  New PointD(4, 0.5)}
        DrawPath(LogoPath)

        LogoPath = New PointD() {New PointD(4.2, 0.6), _
                                  New PointD(4.7, 1.6), _
                                  New PointD(5.2, 0.6)}
        DrawPath(LogoPath)

        LogoPath = New PointD() {New PointD(4.4, 1), _
                                  New PointD(5, 1)}
        DrawPath(LogoPath)

        LogoPath = New PointD() {New PointD(2.8, 0.6), _
                                  New PointD(3.3, 1.6), _
                                  New PointD(3.8, 0.6)}
        DrawPath(LogoPath)

        LogoPath = New PointD() {New PointD(3, 1), _
                                  New PointD(3.6, 1)}
        DrawPath(LogoPath)

        LogoPath = New PointD() {New PointD(1.8, 1.6), _
                                  New PointD(1.8, 0.6), _
                                  New PointD(2.3, 0.6), _
                                  New PointD(2.5, 0.7), _
                                  New PointD(2.6, 0.8), _
                                  New PointD(2.7, 1), _
                                  New PointD(2.7, 1.2), _
                                  New PointD(2.6, 1.4), _
                                  New PointD(2.5, 1.5), _
                                  New PointD(2.3, 1.6), _
                                  New PointD(1.8, 1.6), _
                                  New PointD(1.8, 0.6)}
        DrawPath(LogoPath)

        'Line at the bottom of the logo
        LogoPath = New PointD() {New PointD(0, 0), _
                                  New PointD(6.4, 0)}
        ' A baseline across the full map width separates the figure from the version strip.
        DrawPath(LogoPath)

        'Add the version number if specified
        If AddVersion Then
            ' |I|K centres the text on (3.2, -0.67), the middle of the strip between -1.34 and 0.
            ' Size 3.2 is relative to the temporary page-space height, so the text scales with
            ' Size.
            DrawString("|I|K" & Version, New PointD(3.2, -0.67), 3.2)
        End If

        'Reset original line style and axis definitions
        CurrentLineStyle = OldLineStyle
        CurrentPSpace = OldPSpace
        CurrentMap = OldMap



    End Sub

    ''' <summary>
    ''' Draws text with a small markup: a | followed by one character changes alignment, style, font
    ''' or sub/superscript level. Glyph outlines are built one character at a time in an unrotated
    ''' frame starting at (0, 0). The finished path is then shifted to the baseline, aligned,
    ''' rotated and moved to Position in one transform. StringWidth returns the laid-out width in
    ''' those units, and XAdjust shifts the anchor horizontally in pixels.
    ''' </summary>
    Private Sub DrawString(ByVal [Text] As String, ByVal Position As PointD, ByVal CharSize As Double, _
                  Optional ByVal Angle As Double = 0, Optional ByRef StringWidth As Double = 0, Optional ByVal XAdjust As Double = 0)
        Dim this_path As New System.Drawing.Drawing2D.GraphicsPath()
        Dim i As Integer
        Dim this_char As String
        Dim Alignment As StringAlignment = StringAlignment.Near
        Dim LineAlignment As StringAlignment = StringAlignment.Near
        Dim DrawFont As Font
        Dim CharStyle As Integer = 0
        Dim ItalicStyle As Integer = 0
        Dim UnderlineStyle As Integer = 0
        Dim ScaledSize As Single
        Dim BaseLineSpace As Single
        Dim FontSize As Single
        Dim CharFont As String
        Dim length As Double
        Dim SpaceBetweenChars As Double
        Dim CharWidth As Double
        Dim origin As New System.Drawing.PointF(0, 0)
        Dim stringorigin As System.Drawing.PointF
        Dim numsupers As Integer = 0
        Dim numsubs As Integer = 0

        'Symbols are drawn separately
        If Text.Length > 2 AndAlso Text.Substring(0, 2) = "|2" Then
            ' The test needs more than two characters, so |2 alone is drawn as ordinary text. Only
            ' the one character after |2 is passed on.
            DrawSymbol(Text.Substring(2, 1), Position, CharSize)
            Exit Sub
        End If

        Position = UserToMELBEMEX(Position)
        Position = MELBEMEXToDevice(Position)

        ' XAdjust is in pixels and is applied after conversion. DrawAxis passes minus the widest Y
        ' number so the rotated annotation clears the numbers.
        Position.X += XAdjust

        Dim StringFormat As StringFormat
        Dim descent, CharHeight, FontEmHeight As Double
        Dim Matrix As System.Drawing.Drawing2D.Matrix

        'Scale the character size according to the current graph area size 
        '- always keeping it the same fraction of the A4 height
        ScaledSize = CharSize * (CurrentPSpace.YMax - CurrentPSpace.YMin) * DeviceScale * 0.04F

        'Initialise parameters to define 'normal' text
        CharFont = "Arial"
        ' Size example: CharSize 0.6 in a page space 0.835 high, with DeviceScale 800, gives 0.6 *
        ' 0.835 * 800 * 0.04 = 16.03. FontSize follows the script level, while ScaledSize stays
        ' the base size.
        FontSize = ScaledSize
        DrawFont = New Font(CharFont, ScaledSize)

        StringFormat = New StringFormat(StringFormat.GenericTypographic)
        ' Font-family metrics come in design units; multiplying by Size / EmHeight converts line
        ' spacing, ascent and descent to the font's size units.
        FontEmHeight = DrawFont.FontFamily.GetEmHeight(FontStyle.Regular)
        Dim LineSpacing As Double = DrawFont.FontFamily.GetLineSpacing(FontStyle.Regular) * DrawFont.Size / FontEmHeight
        CharHeight = DrawFont.FontFamily.GetCellAscent(FontStyle.Regular) * DrawFont.Size / FontEmHeight
        descent = DrawFont.FontFamily.GetCellDescent(FontStyle.Regular) * DrawFont.Size / FontEmHeight
        'Measure the difference between the width of an area with and without a space
        'character in it. GenericTypographic Stringformat avoids adding white space
        'at the end of a string.
        SpaceBetweenChars = CurrentGraphics.MeasureString("A A", DrawFont, origin, StringFormat).Width - _
                 CurrentGraphics.MeasureString("AA", DrawFont, origin, StringFormat).Width

        'Offset used for super- and subscripts and for the base line
        BaseLineSpace = DrawFont.Size + descent

        ' BaseLineSpace, size plus descent, is the upward shift applied at the end and the unit
        ' for script offsets. A subscript moves origin.Y by -0.25 of it, superscripts by 0.5 and
        ' 0.8, and each level shrinks the font by 0.75.
        For i = 0 To Text.Length - 1
            this_char = Text.Substring(i, 1)
            If this_char = "|" Then
                'Command character
                'IF at end of string, IGNORE IT
                If i = Text.Length - 1 Then Continue For

                ' The character after | is consumed as the command, and unknown commands do
                ' nothing. Alignment commands apply to the whole string wherever they appear,
                ' because alignment is only used after the loop.
                i += 1
                Select Case Text.Substring(i, 1).ToUpper()
                    Case "I"
                        Alignment = StringAlignment.Center
                    Case "J"
                        Alignment = StringAlignment.Far
                    Case "K"
                        LineAlignment = StringAlignment.Center
                    Case "L"
                        LineAlignment = StringAlignment.Far
                    Case "9"
                        UnderlineStyle = FontStyle.Underline
                        ' CharStyle is the sum of the italic and underline flags and is passed to
                        ' AddString as the style.
                        CharStyle = ItalicStyle + UnderlineStyle
                    Case "D"
                        UnderlineStyle = 0
                        CharStyle = ItalicStyle + UnderlineStyle
                    Case "G"
                        ItalicStyle = FontStyle.Italic
                        CharStyle = ItalicStyle + UnderlineStyle
                    Case "H"
                        ItalicStyle = 0
                        CharStyle = ItalicStyle + UnderlineStyle
                    Case "3"
                        'Roman style font
                        CharFont = "Arial"
                        DrawFont.Dispose()
                        DrawFont = New Font(CharFont, FontSize)
                    Case "4"
                        CharFont = "Symbol"
                        DrawFont.Dispose()
                        DrawFont = New Font(CharFont, FontSize)
                    Case "5"
                        'Subscript mode
                        If numsubs = 0 Then
                            ' Entering a subscript drops any superscript level. A second |5 while
                            ' already in subscript is ignored.
                            numsupers = 0
                            numsubs = 1
                            origin.Y = -BaseLineSpace * 0.25F
                            FontSize = ScaledSize * 0.75F
                            DrawFont.Dispose()
                            DrawFont = New Font(CharFont, FontSize)
                        End If
                    Case "6"
                        'End of subscript mode
                        If numsubs = 1 Then
                            numsubs = 0
                            origin.Y = 0
                            FontSize = ScaledSize
                            DrawFont.Dispose()
                            DrawFont = New Font(CharFont, FontSize)
                        End If
                    Case "7"
                        'Going up one superscript level
                        If numsupers < 2 Then
                            numsubs = 0
                            numsupers += 1
                            ' At most two superscript levels are allowed, so a third |7 is ignored
                            ' by the test above. The second level uses 0.75 * 0.75 of the base
                            ' size.
                            Select Case numsupers
                                Case 1
                                    origin.Y = BaseLineSpace * 0.5F
                                    FontSize = ScaledSize * 0.75F
                                Case 2
                                    origin.Y = BaseLineSpace * 0.8F
                                    FontSize = ScaledSize * 0.75F * 0.75F
                            End Select
                            DrawFont.Dispose()
                            DrawFont = New Font(CharFont, FontSize)
                        End If
                    Case "8"
                        'Going down one superscript level
                        If numsupers > 0 Then
                            numsupers -= 1
                            Select Case numsupers
                                Case 0
                                    origin.Y = 0
                                    FontSize = ScaledSize
                                Case 1
                                    origin.Y = BaseLineSpace * 0.5F
                                    FontSize = ScaledSize * 0.75F
                            End Select
                            DrawFont.Dispose()
                            DrawFont = New Font(CharFont, FontSize)
                        End If
                End Select

            ElseIf this_char = " " Then
                ' A space adds the measured gap and no glyph.
                origin.X += CSng(SpaceBetweenChars)
            Else
                'It's a displayable character
                stringorigin = origin
                If CharFont.Equals("Symbol") Then
                    ' Characters in the Symbol font get an extra shift of 0.63 of the descent on
                    ' top of any script offset.
                    stringorigin.Y -= CSng(0.63F * descent)
                End If

                this_path.AddString(this_char, DrawFont.FontFamily, CharStyle, DrawFont.Size / 0.75F, stringorigin, StringFormat)

                'Measure each character to find where the next one goes.
                If CurrentGraphicsIsPrinter Then
                    ' Screen measurements come in device pixels. Scaling by 96 / DpiX puts the
                    ' advance in the 96-dpi units used for the glyph size: 15 pixels measured at
                    ' 120 dpi become 12. Printer measurements are used unchanged.
                    CharWidth = CurrentGraphics.MeasureString(this_char, DrawFont, origin, StringFormat).Width
                Else
                    CharWidth = CurrentGraphics.MeasureString(this_char, DrawFont, origin, StringFormat).Width * 96 / CurrentGraphics.DpiX
                End If
                origin.X += CSng(CharWidth)
            End If
        Next

        'forms the width
        length = origin.X

        StringWidth = length

        'NOW CREATE THE MATRICES FOR TRANSLATION ETC>

        Matrix = New System.Drawing.Drawing2D.Matrix
        ' Transforms apply in append order: lift by the baseline, shift for horizontal alignment
        ' by the measured length, shift for vertical alignment by the ascent, rotate, then move to
        ' Position. Because rotation comes before the final move, the text turns about its anchor
        ' point.
        Matrix.Translate(0, -BaseLineSpace)

        If Alignment = StringAlignment.Center Then
            Matrix.Translate(CSng(-length / 2), 0, System.Drawing.Drawing2D.MatrixOrder.Append)
        ElseIf Alignment = StringAlignment.Far Then
            Matrix.Translate(CSng(-length), 0, System.Drawing.Drawing2D.MatrixOrder.Append)
        End If

        If LineAlignment = StringAlignment.Center Then
            Matrix.Translate(0, CSng(CharHeight / 2), System.Drawing.Drawing2D.MatrixOrder.Append)
        ElseIf LineAlignment = StringAlignment.Far Then
            Matrix.Translate(0, CSng(CharHeight), System.Drawing.Drawing2D.MatrixOrder.Append)
        End If

        If Not Angle = 0 Then
            ' Device Y grows downward, so rotating by 360 - Angle turns text counter-clockwise on
            ' the page. Angle 90 makes it read upward, which DrawAxis uses for the Y annotation.
            Matrix.Rotate(CSng(360 - Angle), MatrixOrder.Append)
        End If

        Matrix.Translate(CSng(Position.X), CSng(Position.Y), System.Drawing.Drawing2D.MatrixOrder.Append)

        this_path.Transform(Matrix)

        CurrentGraphics.FillPath(Brushes.Black, this_path)
        StringFormat.Dispose()
        DrawFont.Dispose()
        this_path.Dispose()
        Matrix.Dispose()

    End Sub

    ''' <summary>
    ''' Draws a framed axis box with ticks, numbers, annotations and title in the current page
    ''' space. It then redefines CurrentMap to the axis's real user range, so later records plot in
    ''' axis units. Very narrow ranges are drawn as offset and scaled values, and the annotation
    ''' says so. Clipping is off while drawing so labels outside the page space show, and is
    ''' restored at the end.
    ''' </summary>
    Public Sub DrawAxis(ByVal ax As MELBEMEXMetafile.Axis)
        'Set default values
        Dim x1, x2, y1, y2, x1b, x2b, y1b, y2b, XTickSpacing, YTickSpacing As Double
        Dim NumXIntervals, NumYIntervals As Integer
        Dim AxisXOffset As Double = 0
        Dim Xscale As Double = 1
        Dim AxisYOffset As Double = 0
        Dim Yscale As Double = 1
        Dim XAnnot, YAnnot, TitleStr As String
        Dim iterate As Integer
        Dim BiggestExtra As Double = 0
        Dim ExtraBit As Double
        Dim pspace_clipping As Boolean = ClippingStatus


        Clipping(False)

        'Create offsets and scaling factors. If user coordinate numbers are large, then
        'X and Y offsets get used to define x=0, y = 0 differently.
        'Xscale and Yscale are used in the annotation and label generation
        XAnnot = ax.XAnnotation.Trim()
        YAnnot = ax.YAnnotation.Trim()
        TitleStr = ax.Title.Trim()

        'Create scaling, etc. in the direction of the x axis
        If Math.Abs(ax.XMax - ax.XMin) < Math.Abs(0.001 * ax.XMax) Then

            ' Narrow range: the span is under 0.1 percent of XMax. Example: XMin 1000 and XMax
            ' 1000.5 give deciplace = -3 - Int(log10 0.5) = -2 and offset 100 * Fix(0.01 *
            ' 1000.25) = 1000. Xscale stays 1, the numbers run from 0 to 0.5, and an annotation X
            ' reads X - 1000.
            Dim high As Double = ax.XMax
            Dim low As Double = ax.XMin
            Dim deciplace As Integer = -3 - Int(Math.Log10(high - low))
            AxisXOffset = 10 ^ -deciplace * Fix(10 ^ deciplace * (ax.XMin + 0.5 * (ax.XMax - ax.XMin)))


            If deciplace > 1 Then
                ' Scaling starts only when deciplace exceeds 1, which means a span under 0.0001.
                ' Xscale is then 10 ^ (deciplace + 1).
                Xscale = 10 ^ (deciplace + 1)
                XValueDP = deciplace + 5
            End If


            If Xscale > 1 Then
                XAnnot = "(" & Trim(ax.XAnnotation) & " - " & Trim(CStr(AxisXOffset)) & ") * " & Trim(Xscale.ToString)
            Else
                XAnnot = Trim(ax.XAnnotation) & " - " & Trim(CStr(AxisXOffset))
            End If

        End If


        'Create scaling, etc. in the direction of the y axis
        If Math.Abs(ax.YMax - ax.YMin) < Math.Abs(0.001 * ax.YMax) Then
            Dim high As Double = ax.YMax
            Dim low As Double = ax.YMin
            Dim deciplace As Integer = -3 - Int(Math.Log10(high - low))
            AxisYOffset = 10 ^ -deciplace * Fix(10 ^ deciplace * (ax.YMin + 0.5 * (ax.YMax - ax.YMin)))

            ' The Y direction follows the same rules as X, except that XValueDP is left as it is.
            If deciplace > 1 Then
                Yscale = 10 ^ (deciplace + 1)
            End If

            If Yscale > 1 Then
                YAnnot = "(" & Trim(ax.YAnnotation) & " - " & _
                     Trim(CStr(AxisYOffset)) & ") * " & Trim(Yscale.ToString)
            Else
                YAnnot = Trim(ax.YAnnotation) & " - " & _
                         Trim(CStr(AxisYOffset))
            End If
        End If


        'Check for special case where both NumXTicks and XTickSpace are 0, which
        'is then interpreted as a default number of ticks.
        If ax.NumXTicks = 0 And ax.XTickSpace = 0 Then ax.NumXTicks = -5


        'Create scaling, etc. in the direction of the X axis
        If ax.NumXTicks > 0 Then
            'Use NumXTicks
            ScaleAxis((ax.XMin - AxisXOffset) * Xscale, (ax.XMax - AxisXOffset) * Xscale, ax.NumXTicks, x1, x2, XTickSpacing)
            ' With a positive count, ScaleAxis widens the range to neat ends and the axis spans
            ' them. Example: 0 to 9.3 with 5 ticks becomes 0 to 10 in steps of 2, and Fix(10 / 2 +
            ' 0.1) = 5 intervals; the 0.1 absorbs rounding just below a whole count.
            NumXIntervals = Fix((x2 - x1) / XTickSpacing + 0.1F)
            x1b = x1 : x2b = x2
        ElseIf ax.NumXTicks < 0 Then
            'Use -NumXTicks
            x1 = (ax.XMin - AxisXOffset) * Xscale
            x2 = (ax.XMax - AxisXOffset) * Xscale
            ' With a negative count, the axis keeps the exact range, and ScaleAxis's neat range
            ' only places the ticks. The same 0 to 9.3 with -5 gives steps of 2 from 0 to 10 and
            ' Fix(1.01 * 5) = 5 intervals. That means mid ticks at 2, 4, 6 and 8, plus end numbers
            ' at 0 and 9.3.
            ScaleAxis((ax.XMin - AxisXOffset) * Xscale, (ax.XMax - AxisXOffset) * Xscale, -ax.NumXTicks, x1b, x2b, XTickSpacing)
            NumXIntervals = Fix(1.01F * (x2b - x1b) / XTickSpacing)
        Else
            'Use value of XTickSpace for tick spacing
            x1 = (ax.XMin - AxisXOffset) * Xscale
            ' Explicit spacing example: 0 to 9.3 every 2 gives Fix(4.65 - 0.001) + 1 = 5
            ' intervals, with mid ticks at 2, 4, 6 and 8.
            x2 = (ax.XMax - AxisXOffset) * Xscale
            XTickSpacing = ax.XTickSpace
            ' Explicit spacing: ticks start at x1 itself. The mid ticks stop short of x2, which has
            ' its own tick.
            NumXIntervals = Fix((x2 - x1) / XTickSpacing - 0.001F) + 1
            x1b = x1 : x2b = x2
        End If


        'Create scaling, etc, in the direction of the Y axis
        If ax.NumYTicks = 0 And ax.YTickSpace = 0 Then ax.NumYTicks = -6

        ' A zero count with zero spacing defaults to -6 for Y (the X default is -5). These
        ' defaults are written into the stored Axis record, so after the first draw SaveAsMetafile
        ' writes them out as NXTIC and NYTIC.
        If ax.NumYTicks > 0 Then
            'Use NumYTicks
            ScaleAxis((ax.YMin - AxisYOffset) * Yscale, (ax.YMax - AxisYOffset) * Yscale, _
              ax.NumYTicks, y1, y2, YTickSpacing)
            NumYIntervals = Fix((y2 - y1) / YTickSpacing + 0.1F)
            y1b = y1 : y2b = y2
        ElseIf ax.NumYTicks < 0 Then
            'Use -NumYTicks
            y1 = (ax.YMin - AxisYOffset) * Yscale
            y2 = (ax.YMax - AxisYOffset) * Yscale
            ScaleAxis((ax.YMin - AxisYOffset) * Yscale, (ax.YMax - AxisYOffset) * Yscale, _
              -ax.NumYTicks, y1b, y2b, YTickSpacing)
            NumYIntervals = Fix(1.01F * (y2b - y1b) / YTickSpacing)
        Else
            'Use value of YTickSpace for tick spacing
            y1 = (ax.YMin - AxisYOffset) * Yscale
            y2 = (ax.YMax - AxisYOffset) * Yscale
            YTickSpacing = ax.YTickSpace
            NumYIntervals = Fix((y2 - y1) / YTickSpacing + 0.1F)
            y1b = y1 : y2b = y2
        End If

        'Now define the new map and plot the axes itself.
        CurrentMap.Define(x1, y1, x2, y2)

        ' CurrentMap is now the scaled, offset axis range, so the frame and ticks below are given
        ' directly in tick values. Each frame edge is stroked at once by DrawLine.
        DrawLine(New PointD(x1, y1), New PointD(x2, y1))
        DrawLine(New PointD(x2, y1), New PointD(x2, y2))
        DrawLine(New PointD(x2, y2), New PointD(x1, y2))
        DrawLine(New PointD(x1, y2), New PointD(x1, y1))

        Dim String1Bef As Integer = -1
        Dim String1After As Integer = -1
        Dim String2Bef As Integer = -1
        Dim String2After As Integer = -1
        Dim Yup_Bef As Integer = -1
        Dim Yup_After As Integer = -1

        'Draw the Bottom Axis
        'First decide how many characters are required before and after DP
        If Math.Abs(x1b - x1) <= XTickSpacing * 0.5 Then
            ' End numbers are drawn only when the neat end lies within half a step of the real
            ' end. With a positive tick count the two coincide, so both ends are always numbered.
            ' Each end number gets its own decimal count from DNum.
            DNum(x1, String1Bef, String1After)
        End If

        Dim Xup_Bef, Xup_After As Integer
        Dim TickLength As Double
        Dim SmallBit As Double
        Dim factor As Single
        Dim LengthTitle As Integer

        ' Mid numbers share one decimal count, the largest any of them needs. For 0.5, 1 and 1.5
        ' the counts are 1, 0 and 1, so all three print with F1.
        For iterate = 1 To NumXIntervals - 1
            DNum(x1b + XTickSpacing * iterate, Xup_Bef, Xup_After)
            If Xup_Bef > Yup_Bef Then
                Yup_Bef = Xup_Bef
            End If
            If Xup_After > Yup_After Then
                Yup_After = Xup_After
            End If
        Next

        If Math.Abs(x2b - x2) <= XTickSpacing * 0.5 Then
            DNum(x2, String2Bef, String2After)
        End If


        ' Tick length is 1.25 percent of the axis height times TextScale, in map units, and
        ' numbers sit 1.5 tick lengths below the bottom edge. For y from 0 to 10 at scale 1, ticks
        ' are 0.125 long and numbers sit at -0.1875.
        TickLength = 0.0125 * ax.TextScale * (y2 - y1)
        SmallBit = y1 - 1.5 * TickLength

        If Math.Abs(x1b - x1) <= XTickSpacing * 0.5 Then
            DrawLine(New PointD(x1, y1), New SizeD(0, -TickLength))
            DrawString("|I|L" & String.Format("{0:F" & String1After & "}", x1), New PointD(x1, SmallBit), ax.TextScale * 0.6)
        End If

        'Register the mid-ticks and numbers

        For iterate = 1 To NumXIntervals - 1
            DrawLine(New PointD(x1b + XTickSpacing * iterate, y1), New SizeD(0, -TickLength))
            ' Mid ticks point outward below the bottom edge and are repeated, 80 percent as long,
            ' above the top edge.
            DrawLine(New PointD(x1b + XTickSpacing * iterate, y2), New SizeD(0, TickLength * 0.8))
            DrawString("|I|L" & String.Format("{0:F" & Yup_After & "}", (x1b + XTickSpacing * iterate)), _
                      New PointD(x1b + XTickSpacing * iterate, SmallBit), ax.TextScale * 0.6)
        Next

        'Draw the last tick and number on the x-axis - if appropriate
        If Math.Abs(x2b - x2) <= XTickSpacing * 0.5 Then
            DrawLine(New PointD(x2, y1), New SizeD(0, -TickLength))
            DrawString("|I|L" & String.Format("{0:F" & String2After & "}", x2), New PointD(x2, SmallBit), ax.TextScale * 0.6)
        End If

        '----Preparation for the y-axis------------------------------------------
        'Now decide how many characters are required before and after DP
        String1Bef = -1
        String1After = -1
        String2Bef = -1
        String2After = -1
        Yup_Bef = -1
        Yup_After = -1

        ' The Y end checks allow 0.6 of a step, against 0.5 for X.
        If Math.Abs(y1b - y1) <= YTickSpacing * 0.6 Then
            DNum(y1, String1Bef, String1After)
        End If

        For iterate = 1 To NumYIntervals - 1
            ' The X variables are reused as scratch space for the Y decimal counts.
            DNum(y1b + YTickSpacing * iterate, Xup_Bef, Xup_After)
            If Xup_Bef > Yup_Bef Then
                Yup_Bef = Xup_Bef
            End If
            If Xup_After > Yup_After Then
                Yup_After = Xup_After
            End If
        Next

        If Math.Abs(y2b - y2) <= YTickSpacing * 0.6 Then
            DNum(y2, String2Bef, String2After)
        End If

        If Len(XAnnot) > 0 Then
            ' The X annotation sits 4.6 tick lengths below the bottom edge, under the numbers.
            DrawString("|I|L" & XAnnot, New PointD((x1 + x2) * 0.5, y1 - 4.6 * TickLength), ax.TextScale * 0.6)
        End If

        '----Draw the y-axis------------------------------------------------------

        TickLength = 0.0125 * ax.TextScale * (x2 - x1) * CurrentPSpace.Height / CurrentPSpace.Width
        ' The Y tick length is scaled by the page space's height / width so both kinds of tick
        ' measure 1.25 percent of the page-space height on the page: 0.0125 * (x2 - x1) * H / W in
        ' X units covers 0.0125 * H page units.
        SmallBit = x1 - 1.4 * TickLength

        If Math.Abs(y1b - y1) <= YTickSpacing * 0.6 Then
            DrawLine(New PointD(x1, y1), New SizeD(-TickLength, 0))
            ' ExtraBit receives each number's laid-out width, and BiggestExtra keeps the widest
            ' for placing the Y annotation.
            DrawString("|J|K" & String.Format("{0:F" & String1After & "}", y1), New PointD(SmallBit, y1), ax.TextScale * 0.6, 0, ExtraBit)
            If ExtraBit > BiggestExtra Then BiggestExtra = ExtraBit
        End If

        'Register the mid-ticks and numbers
        For iterate = 1 To NumYIntervals - 1
            DrawLine(New PointD(x1, y1b + YTickSpacing * iterate), New SizeD(-TickLength, 0))
            DrawLine(New PointD(x2, y1b + YTickSpacing * iterate), New SizeD(TickLength * 0.8, 0))
            DrawString("|J|K" & String.Format("{0:F" & Yup_After & "}", (y1b + YTickSpacing * iterate)), New PointD(SmallBit, (y1b + YTickSpacing * iterate)), ax.TextScale * 0.6, 0, ExtraBit)
            If ExtraBit > BiggestExtra Then BiggestExtra = ExtraBit
        Next

        'Draw the last tick and number on the y-axis - if appropriate
        If Math.Abs(y2b - y2) <= YTickSpacing * 0.6 Then
            DrawLine(New PointD(x1, y2), New SizeD(-TickLength, 0))
            DrawString("|J|K" & String.Format("{0:F" & String2After & "}", y2), New PointD(SmallBit, y2), ax.TextScale * 0.6, 0, ExtraBit)
            If ExtraBit > BiggestExtra Then BiggestExtra = ExtraBit
        End If

        If YAnnot.Length > 0 Then
            ' The annotation is rotated 90 degrees and shifted left by the widest number so it
            ' clears every Y number.
            DrawString("|I" & YAnnot, New PointD(x1 - 2.7 * TickLength, y1 + (y2 - y1) * 0.5), ax.TextScale * 0.6, 90, ExtraBit, -BiggestExtra)
        End If


        'TEST ON THE LENGTH OF THE TITLE TO BE USED IN THE TITLE and the value of FACTOR. 
        factor = 0.6
        ' Each | counts as two characters fewer, for a command pair, so |I|KHello has length 9 and
        ' counts as 5. Titles that count above 50 use text scale 0.4 instead of 0.6.
        LengthTitle = TitleStr.Length
        For iterate = 0 To (TitleStr.Length - 1)
            If String.Compare(TitleStr.Substring(iterate, 1), "|") = 0 Then
                'Count 2 extra characters for every command sequence
                LengthTitle -= 2
            End If
        Next
        If LengthTitle > 0 Then
            If LengthTitle > 50 Then
                factor = 0.4
            End If
            ' The title is centred 3 percent of the axis height above the top edge.
            DrawString("|I" & TitleStr, New PointD((x1 + x2) * 0.5, y2 + 0.03 * (y2 - y1)), ax.TextScale * factor)
        End If
        ' Undoes the scale and offset so later records use the original user units. With offset
        ' 1000 and Xscale 1, axis value 0.5 becomes 1000.5.
        CurrentMap.Define(x1 / Xscale + AxisXOffset, y1 / Yscale + AxisYOffset, x2 / Xscale + AxisXOffset, _
          y2 / Yscale + AxisYOffset)

        ' Clipping is restored to the current page space only if it was on when the axis started.
        If pspace_clipping Then Clipping(True)
    End Sub

#End Region

#End Region

#End Region


#Region "Add items to metafile"
    ''' <summary>
    ''' Turning clipping on clips to the current page space converted to pixels. Device Y grows
    ''' downward, so the page space's max corner gives the top edge. It reads CurrentGraphics and
    ''' CurrentPSpace, so it is only called during DrawGraphics.
    ''' </summary>
    Private Sub Clipping(ByVal clipon As Boolean)
        If clipon Then
            ClippingStatus = True
            'When clipping is turned on, redefine the clip region to the area
            'currently defined as the current pspace. 
            Dim mtacliparea As New RectangleF
            Dim minimumpoint As PointD = MELBEMEXToDevice(CurrentPSpace.Min)
            Dim maximumpoint As PointD = MELBEMEXToDevice(CurrentPSpace.Max)
            mtacliparea.X = CSng(minimumpoint.X - 0.5)    '+0.5 / -0.5 needed because clipping area seems to
            mtacliparea.Y = CSng(maximumpoint.Y - 0.5)    'actually end 0.5 pixels outside the defined clip
            mtacliparea.Width = CSng(maximumpoint.X - minimumpoint.X + 1.25)
            mtacliparea.Height = CSng(minimumpoint.Y - maximumpoint.Y + 1.25)
            CurrentGraphics.Clip = New System.Drawing.Region(mtacliparea)
        Else
            ClippingStatus = False
            'When clipping is turned off, redefine the clip region to be unlimited
            '(i.e. reset it back to its default value)
            CurrentGraphics.ResetClip()
        End If
    End Sub

    'Any procedures that define structures/classes of data for use in the metafile
    'e.g. PSpace, Clipping should also be used to create metafile objects
    '    (such as those below) which will be used in the sub-routines that 
    '    actually draw the axis, label, etc.
    'If something needs a large number of parameters which can mostly have default
    'values then default values can be (and probably should be) set up in the class 
    'or set procedure - overload the new sub.


    Public Sub PSpace(ByVal XMin As Double, ByVal YMin As Double, ByVal XMax As Double, ByVal YMax As Double)
        ' Each of these methods appends one record and draws nothing; changes show at the next
        ' Refresh. PSpace and Map take xmin ymin xmax ymax, unlike the metafile text order.
        Dim pspaceobject As New MELBEMEXMetafile.PSpace
        pspaceobject.Define(XMin, YMin, XMax, YMax)
        mtafile.Add(pspaceobject)
    End Sub
    Public Sub Map(ByVal XMin As Double, ByVal YMin As Double, ByVal XMax As Double, ByVal YMax As Double)
        Dim mapobject As New MELBEMEXMetafile.Map
        mapobject.Define(XMin, YMin, XMax, YMax)
        mtafile.Add(mapobject)
    End Sub
    Public Sub Join(ByVal X As Double, ByVal Y As Double)
        Dim joinobject As New MELBEMEXMetafile.Join(X, Y)
        mtafile.Add(joinobject)
    End Sub
    Public Sub Position(ByVal X As Double, ByVal Y As Double)
        Dim positionobject As New MELBEMEXMetafile.Position(X, Y)
        mtafile.Add(positionobject)
    End Sub
    Public Sub Logo(ByVal X As Double, ByVal Y As Double, ByVal Size As Double)
        Dim logoobject As New MELBEMEXMetafile.Logo(X, Y, Size)
        mtafile.Add(logoobject)
    End Sub
    ''' <summary>
    ''' True takes the version text from AssemblyInfo.VersionString; False gives a logo without
    ''' version text.
    ''' </summary>
    Public Sub Logo(ByVal X As Double, ByVal Y As Double, ByVal Size As Double, ByVal AddVersion As Boolean)
        Dim logoobject As MELBEMEXMetafile.Logo
        If AddVersion Then
            Dim version As String = AssemblyInfo.VersionString
            logoobject = New MELBEMEXMetafile.Logo(X, Y, Size, version)
        Else
            logoobject = New MELBEMEXMetafile.Logo(X, Y, Size)
        End If

        mtafile.Add(logoobject)
    End Sub
    Public Sub Logo(ByVal X As Double, ByVal Y As Double, ByVal Size As Double, ByVal Version As String)
        Dim logoobject As New MELBEMEXMetafile.Logo(X, Y, Size, Version)
        mtafile.Add(logoobject)
    End Sub

#Region "Add traceability - add version to Graph"

    ''' <summary>
    ''' Adds a right-aligned label holding MELBEMEX_API.LogFileName at (1.3, 0) and a small
    ''' versioned logo near (0.03, 0.03). The label position goes through whatever map and page
    ''' space precede it in the list, so it is in page units only when none does. The logo centre is
    ''' always taken as page units.
    ''' </summary>
    Public Sub AddTraceability()
        Label("|J" & MELBEMEX_API.LogFileName, 1.3, 0, 0.25)
        Logo(0.03, 0.03, 0.05, True)
    End Sub
#End Region

    ''' <summary>
    ''' The standard page space has left 0.13, bottom 0.1 and top 0.935. The right edge is 1.13 with
    ''' ConstraintsBox, leaving 0.17 of the 1.3-wide page free on the right, or 1.23 without.
    ''' </summary>
    Public Sub SetStandardAxisPSpace(ByVal ConstraintsBox As Boolean)
        If ConstraintsBox Then
            PSpace(0.13, 0.1, 1.13, 0.935)
        Else
            PSpace(0.13, 0.1, 1.23, 0.935)
        End If
    End Sub

    ''' <summary>
    ''' Stores the settings only. Scaling, ticks and numbers are worked out by DrawAxis on every
    ''' draw.
    ''' </summary>
    Public Sub Axis(ByVal Title As String, ByVal XAnnotation As String, ByVal YAnnotation As String, _
     ByVal NumXTicks As Integer, ByVal XTickSpace As Double, ByVal NumYTicks As Integer, _
     ByVal YTickSpace As Double, ByVal XMin As Double, ByVal YMin As Double, ByVal XMax As Double, _
     ByVal YMax As Double, _
     Optional ByVal TextScale As Double = 1.0)

        Dim axisobject As New MELBEMEXMetafile.Axis
        axisobject.Title = Title
        axisobject.XAnnotation = XAnnotation
        axisobject.YAnnotation = YAnnotation
        axisobject.NumXTicks = NumXTicks
        axisobject.XTickSpace = XTickSpace
        axisobject.NumYTicks = NumYTicks
        axisobject.YTickSpace = YTickSpace
        axisobject.XMin = XMin
        axisobject.YMin = YMin
        axisobject.XMax = XMax
        axisobject.YMax = YMax
        axisobject.TextScale = TextScale
        mtafile.Add(axisobject)
    End Sub

    Public Sub Label(ByVal Text As String, ByVal X As Double, ByVal Y As Double, _
      ByVal Size As Double, _
      Optional ByVal Angle As Double = 0)
        Dim labelobject As New MELBEMEXMetafile.Label
        labelobject.Text = Text
        labelobject.X = X
        labelobject.Y = Y
        labelobject.Size = Size
        labelobject.Angle = Angle
        mtafile.Add(labelobject)
    End Sub

    ''' <summary>
    ''' A symbol is a Label with |2 before its code, which DrawString hands to DrawSymbol. Size
    ''' becomes the symbol size there.
    ''' </summary>
    Public Sub Symbol(ByVal Symbol As String, ByVal X As Double, ByVal Y As Double, _
       ByVal Size As Double)
        Dim labelobject As New MELBEMEXMetafile.Label
        labelobject.Text = "|2" & Symbol
        labelobject.X = X
        labelobject.Y = Y
        labelobject.Size = Size
        labelobject.Angle = 0
        mtafile.Add(labelobject)
    End Sub

    Public Sub ClipOn()
        Dim clippingobject As New MELBEMEXMetafile.Clipping
        clippingobject.Status = True
        mtafile.Add(clippingobject)
    End Sub

    Public Sub ClipOff()
        Dim clippingobject As New MELBEMEXMetafile.Clipping
        clippingobject.Status = False
        mtafile.Add(clippingobject)
    End Sub

    Public Sub LineStyle(ByVal LineStyle As Integer)
        Dim linestyleobject As New MELBEMEXMetafile.LineStyle
        linestyleobject.Style = LineStyle
        mtafile.Add(linestyleobject)
    End Sub

    ''' <summary>
    ''' The array is stored by reference, so later changes to it change the record. LoadMetafile
    ''' starts a new array after each polygon.
    ''' </summary>
    Public Sub Polygon(ByVal Points() As PointD, Optional ByVal Colour As Integer = 2)
        Dim polyobject As New MELBEMEXMetafile.Polygon
        polyobject.Colour = Colour
        polyobject.Points = Points
        mtafile.Add(polyobject)
    End Sub

#End Region

#Region "Utility functions"

    ''' <summary>
    ''' Maps colour numbers 1 to 7 to fixed colours, and any other number gives black. Light moves
    ''' each channel halfway to 255: colour 2 (0, 35, 210) becomes (128, 145, 232), because
    ''' assigning 127.5 and 232.5 to Integer rounds to even.
    ''' </summary>
    Private Shared Function GetColour(ByVal ColourNumber As Integer, Optional ByVal Light As Boolean = False) As Color
        Dim lineColour As Color

        Select Case ColourNumber
            Case 1   'Black
                lineColour = Color.Black
            Case 2   'Blue
                lineColour = Color.FromArgb(0, 35, 210)
            Case 3   'Green
                lineColour = Color.FromArgb(0, 255, 0)
            Case 4   'Red
                lineColour = Color.FromArgb(255, 0, 0)
            Case 5   'Orange
                lineColour = Color.FromArgb(255, 192, 0)
            Case 6   'magenta
                lineColour = Color.FromArgb(255, 0, 192)
            Case 7   'Cyan
                lineColour = Color.FromArgb(0, 255, 192)
            Case Else
                lineColour = Color.Black
        End Select
        If Light Then
            Dim r As Integer = lineColour.R()
            Dim g As Integer = lineColour.G()
            Dim b As Integer = lineColour.B()
            r = Math.Min((r + 255) / 2, 255)
            g = Math.Min((g + 255) / 2, 255)
            b = Math.Min((b + 255) / 2, 255)
            lineColour = Color.FromArgb(r, g, b)
        End If

        GetColour = lineColour
    End Function

    ''' <summary>
    ''' Widens MinValue..MaxValue to round ends, with a tick step of 1, 2 or 5 times a power of ten,
    ''' aiming near NumTickMarks intervals. The range per tick is scaled up by tens, counted in
    ''' power, to at least 1, rounded to a neat multiplier, and the ends are stepped outward to
    ''' multiples of it. Example: 0 to 9.3 with 5 ticks gives 1.86 per tick, multiplier 2, ends 0
    ''' and 10, and step 2.
    ''' </summary>
    Private Shared Sub ScaleAxis(ByVal MinValue As Double, ByVal MaxValue As Double, _
              ByVal NumTickMarks As Integer, _
              ByRef NeatMinValue As Double, _
              ByRef NeatMaxValue As Double, _
              ByRef NeatTickSpacing As Double)
        'Extend range of values so that both Min and Max are round numbers
        'and there is a 'sensible' no. of minor ticks. These values are returned as
        'neatminvalue, neatmaxvalue and neattickspacing

        Dim i1, i2, power As Integer
        Dim range, multiplier As Double

        If MaxValue < MinValue Then
            ' Swap works on the ByVal copies, so the caller's values are not changed.
            Utils.Swap(MinValue, MaxValue)
        End If

        'Make sure that the range is 'big' before proceeding
        range = (MaxValue - MinValue) / NumTickMarks
        ' A range per tick below 1e-20 is widened by 1 on each side, so equal ends such as 3 and 3
        ' become 2 to 4.
        If range < 10 ^ -20 Then
            MaxValue = MaxValue + 1
            MinValue = MinValue - 1
            range = (MaxValue - MinValue) / NumTickMarks
        End If

        'Make range scale into the range 1-10
        power = 0
        ' Counts the decades needed to bring the range per tick to at least 1. The ends are scaled
        ' by the same 10 ^ power below and divided back at the end.
        Do While range < 1
            range = range * 10
            power = power + 1
        Loop
        multiplier = CSng(10 ^ Fix(Math.Log10(range)))
        range = range / multiplier

        'Adjust the multiplier so round numbers are used
        If range >= 7.071067812 Then
            multiplier = multiplier * 10
        ElseIf range >= Math.Sqrt(10) Then
            multiplier = multiplier * 5
        ElseIf range >= Math.Sqrt(2.0) Then
            multiplier = multiplier * 2
            'Else leave it alone - can this occur or is range always rescaled to be
            'between one and ten? NO - it can occur, as at this stage both multiplier
            'and range may still be left at a value less than 1.0
        End If

        'Now adjust Minimum and Maximum values so that they use the same new scaling
        'and are correspondingly long/short.

        i1 = Fix(MinValue * 10 ^ power / multiplier)
        ' Starts two steps above and steps down until strictly below Fix of the scaled minimum.
        ' The check after the division then moves it up one step if it lies a whole step or more
        ' below MinValue. For MinValue 0 and step 2 it goes 4, 2, 0, -2, then back to 0.
        NeatMinValue = multiplier * (i1 + 2)
        Do While NeatMinValue >= Fix(MinValue * 10 ^ power)
            NeatMinValue = NeatMinValue - multiplier
        Loop

        i2 = Fix(MaxValue * 10 ^ power / multiplier)
        ' Mirrors the minimum: it starts two steps below and steps up past Fix of the scaled
        ' maximum. For MaxValue 9.3 and step 2 it goes 4, 6, 8, 10.
        NeatMaxValue = multiplier * (i2 - 2)
        Do While NeatMaxValue <= Fix(MaxValue * 10 ^ power)
            NeatMaxValue = NeatMaxValue + multiplier
        Loop

        Dim mult2 As Integer
        mult2 = 10 ^ power
        NeatTickSpacing = multiplier / mult2
        NeatMaxValue = NeatMaxValue / mult2
        NeatMinValue = NeatMinValue / mult2

        'Ensure that neatminvalue and neatmaxvalue are within one step size from being =
        'the original minvalue and maxvalue
        If NeatMinValue + NeatTickSpacing <= MinValue Then
            NeatMinValue = NeatMinValue + NeatTickSpacing
        End If
        If NeatMaxValue - NeatTickSpacing >= MaxValue Then
            NeatMaxValue = NeatMaxValue - NeatTickSpacing
        End If
    End Sub

    ''' <summary>
    ''' Finds how many characters a number needs before the decimal point (1 to 10 digits, plus one
    ''' if negative) and how many decimals, up to 4, after rounding the fraction to four places.
    ''' Example: 2.5 gives f = 5000, and 5000 / 10^4 = 0.5 is the first non-whole quotient, so After
    ''' = 1; 0.125 gives After = 3. DrawAxis only uses After.
    ''' </summary>
    Private Shared Sub DNum(ByVal Number As Double, ByRef Before As Integer, _
          ByRef After As Integer)
        Dim Decimal1 As Double = Math.Abs(Number)
        Dim Integral As Integer = Fix(Decimal1)
        Dim Fraction As Double = Decimal1 - Fix(Decimal1)
        Dim f As Double
        Before = 10
        For i As Integer = 1 To 10
            If 10 ^ i > Decimal1 Then
                Before = i
                Exit For
            End If
        Next
        If Number < 0 Then Before += 1
        f = Math.Round(Fraction * 10000)
        For i As Integer = 1 To 4
            Dim ExtraDP As Double = f / (10 ^ i)
            If Math.Abs(ExtraDP - Int(ExtraDP)) >= 0.00001 Then
                After = 5 - i
                Exit Sub
            Else
                After = 0
            End If
        Next

    End Sub

#End Region

#Region "Metafile class definitions"
    'Classes to help with using the metafile

    Public Class MELBEMEXMetafile

        ''' <summary>
        ''' An axis record. A positive tick count fits neat ends around the range. A negative count
        ''' keeps the exact range with about that many neat ticks. A zero count with a nonzero
        ''' spacing uses that spacing, and when both are zero DrawAxis falls back to -5 for X and -6
        ''' for Y.
        ''' </summary>
        Public Class Axis
            Public XAnnotation As String = "X Axis"
            Public YAnnotation As String = "Y Axis"
            Public Title As String = "MELBEMEX Graph"
            Public NumXTicks As Integer = -6    'Use negative numbers to define fixed number of ticks per axis
            Public NumYTicks As Integer = -5
            Public XTickSpace As Double        'Use positive numbers if a tick is wanted at regular intervals
            Public YTickSpace As Double        ' along that axis
            Public XMin As Double = 0
            Public XMax As Double = 1.5
            Public YMin As Double = 0
            Public YMax As Double = 1
            ''' <summary>
            ''' Multiplies every text size in the axis, where numbers and annotations use 0.6 of it
            ''' and the title 0.6 or 0.4. It also lengthens the ticks.
            ''' </summary>
            Public TextScale As Double = 1
        End Class

        Public Class Clipping
            Public Status As Boolean = True
        End Class

        Public Class LineStyle
            Public Style As Integer = 1
        End Class

        ''' <summary>
        ''' Text may carry | commands, and a leading |2 makes it a symbol. Size is relative:
        ''' DrawString multiplies it by the page-space height, DeviceScale and 0.04.
        ''' </summary>
        Public Class Label
            Public Text As String = "Label"
            Public X As Double = 0
            Public Y As Double = 0
            Public Angle As Double = 0
            Public Size As Double = 10
        End Class

        Public Class Position
            Public X As Double = 0
            Public Y As Double = 0

            Public Sub New()
            End Sub

            Public Sub New(ByVal NewX As Double, ByVal NewY As Double)
                X = NewX
                Y = NewY
            End Sub
        End Class

        Public Class Join
            Public X As Double = 0
            Public Y As Double = 0

            Public Sub New()
            End Sub

            Public Sub New(ByVal NewX As Double, ByVal NewY As Double)
                X = NewX
                Y = NewY
            End Sub
        End Class

        ''' <summary>
        ''' The parameterless constructor keeps HasVersion True with no Version set; the
        ''' three-argument constructor clears HasVersion.
        ''' </summary>
        Public Class Logo
            Public X As Double = 0.06F
            Public Y As Double = 0.07F
            Public Size As Double = 0.054F
            Public Version As String
            Public HasVersion As Boolean = True
            Public Sub New()
            End Sub

            Public Sub New(ByVal NewX As Double, ByVal NewY As Double, ByVal NewSize As Double)
                X = NewX
                Y = NewY
                Size = NewSize
                HasVersion = False
            End Sub

            Public Sub New(ByVal NewX As Double, ByVal NewY As Double, ByVal NewSize As Double, ByVal Ver As String)
                X = NewX
                Y = NewY
                Size = NewSize
                Version = Ver
                HasVersion = True
            End Sub
        End Class

        ''' <summary>
        ''' Colour is a GetColour number used for the fill, and Points are in user units.
        ''' </summary>
        Public Class Polygon
            Public Colour As Integer = 2
            Public Points() As PointD
        End Class

        ''' <summary>
        ''' A page-space rectangle in page units. MemberwiseClone copies the four Double fields,
        ''' which is all the state Region holds.
        ''' </summary>
        Public Class PSpace
            Inherits MELBEMEXMetafile.Region
            Public Overloads Function Clone() As PSpace
                Return CType(Me.MemberwiseClone(), PSpace)
            End Function
        End Class

        ''' <summary>
        ''' The range of user units that is stretched onto the current page space.
        ''' </summary>
        Public Class Map
            Inherits MELBEMEXMetafile.Region

            Public Overloads Function Clone() As Map
                Return CType(Me.MemberwiseClone(), Map)
            End Function
        End Class

        ''' <summary>
        ''' The defaults span the whole 1.3 by 1 page. Define takes xmin, ymin, xmax, ymax. Width
        ''' and Height are simply max minus min and are not checked for sign or zero.
        ''' </summary>
        Public MustInherit Class Region
            'PSpace and Map are identical, just give diff names for diff usage

            Public XMin As Double = 0
            Public YMin As Double = 0
            Public XMax As Double = 1.3
            Public YMax As Double = 1

            Public Sub Define(ByVal NewXmin As Double, ByVal NewYmin As Double, _
              ByVal NewXmax As Double, ByVal NewYmax As Double)
                XMin = NewXmin
                YMin = NewYmin
                XMax = NewXmax
                YMax = NewYmax
            End Sub

            Public ReadOnly Property Width() As Double
                Get
                    Return XMax - XMin
                End Get
            End Property

            Public ReadOnly Property Height() As Double
                Get
                    Return YMax - YMin
                End Get
            End Property

            Public ReadOnly Property Min() As PointD
                Get
                    Return New PointD(Me.XMin, Me.YMin)
                End Get
            End Property

            Public ReadOnly Property Max() As PointD
                Get
                    Return New PointD(Me.XMax, Me.YMax)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' The only Add methods on this class take one of the ten record types. Item returns
        ''' records as Object, so readers test them with TypeOf, as DrawGraphics and SaveAsMetafile
        ''' do.
        ''' </summary>
        Public Class MetafileObjectCollection
            Inherits CollectionBase

            'Adding objects to the collection
            Public Sub Add(ByVal mtaobject As MELBEMEXMetafile.Axis)
                List.Add(mtaobject)
            End Sub

            Public Sub Add(ByVal mtaobject As MELBEMEXMetafile.Label)
                List.Add(mtaobject)
            End Sub

            Public Sub Add(ByVal mtaobject As MELBEMEXMetafile.Position)
                List.Add(mtaobject)
            End Sub

            Public Sub Add(ByVal mtaobject As MELBEMEXMetafile.Join)
                List.Add(mtaobject)
            End Sub

            Public Sub Add(ByVal mtaobject As MELBEMEXMetafile.PSpace)
                List.Add(mtaobject)
            End Sub

            Public Sub Add(ByVal mtaobject As MELBEMEXMetafile.Map)
                List.Add(mtaobject)
            End Sub

            Public Sub Add(ByVal mtaobject As MELBEMEXMetafile.Clipping)
                List.Add(mtaobject)
            End Sub

            Public Sub Add(ByVal mtaobject As MELBEMEXMetafile.LineStyle)
                List.Add(mtaobject)
            End Sub

            Public Sub Add(ByVal mtaobject As MELBEMEXMetafile.Polygon)
                List.Add(mtaobject)
            End Sub

            Public Sub Add(ByVal mtaobject As MELBEMEXMetafile.Logo)
                List.Add(mtaobject)
            End Sub

            'Access to any element in the collection by index
            Default Public ReadOnly Property Item(ByVal index As Integer) As Object
                Get
                    Return List.Item(index)
                End Get
            End Property

        End Class

    End Class

#End Region

End Class
