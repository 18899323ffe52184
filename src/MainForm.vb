' Hosts the program's MDI main window. It opens data, calculation, metafile and StatMech files
' into child windows chosen by file extension, and routes menu and toolbar commands to whichever
' child is active. Files arrive from the command line, drag and drop, the Open dialog and the
' Recent menu, and all of them go through LoadFile, which hands each file to one loader per type.
' Successful loaders add the path to Settings.RecentFiles, and the Recent menu is then rebuilt.
' Activating a child enables only the commands that child's type supports, and Print All walks the
' children through shared index fields across PrintPage callbacks. A magnifier window follows the
' main window's position and on-top setting.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.ComponentModel

Public Class MainForm
    ''' <summary>
    ''' Shared handle to the first MainForm constructed. It is set in the constructor and never
    ''' replaced, so Instance returns Nothing until then and later instances don't change it.
    ''' </summary>
    Private Shared inst As MainForm

    ''' <summary>
    ''' Lets other code reach the main window, for LoadFile or RefreshAllChildWindows, without
    ''' holding its own reference.
    ''' </summary>
    Public Shared Function Instance() As MainForm
        Return inst
    End Function

    ''' <summary>
    ''' Created once in the Load handler and reused for every showing, so the dialog object and its
    ''' state persist between openings.
    ''' </summary>
    Private OptionsDialog As OptionsForm
    Private NewSystemDialog As NewSystemForm

    ''' <summary>
    ''' Last known screen position of the main window, recorded at load and after each visible move.
    ''' MainForm_Move subtracts it from the new position to find how far to shift the magnifier.
    ''' </summary>
    Private FormLocation As Point

    Public Sub New()
        InitializeComponent()

        ' Only the first instance registers itself, so Instance keeps pointing at it.
        If IsNothing(inst) Then inst = Me

        Text = String.Format("MELBEMEX Studio {0}", AssemblyInfo.VersionString)
        Icon = My.Resources.melbemex_icon
    End Sub

    ''' <summary>
    ''' Runs whenever the active child changes, including when the last child closes and
    ''' ActiveMdiChild becomes Nothing, which falls to the Else branch. The four flags are Close,
    ''' Save As, Print and Copy Bitmap. Only graphics windows get Print and Copy Bitmap.
    ''' </summary>
    Private Sub MdiChildActivateEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        ' Panel 0 is cleared on every switch so that text left by the previous child doesn't
        ' linger.
        StatusBar1.Panels(0).Text = ""

        If TypeOf (ActiveMdiChild) Is GraphicsForm Then
            StatusBar1.Panels(1).Text = CType(ActiveMdiChild, GraphicsForm).FileName
            EnableMenuAndToolbarItems(True, True, True, True)
        ElseIf TypeOf (ActiveMdiChild) Is MPIForm Then
            StatusBar1.Panels(1).Text = CType(ActiveMdiChild, MPIForm).FileName
            EnableMenuAndToolbarItems(True, True, False, False)
        ElseIf TypeOf (ActiveMdiChild) Is GPHForm Then
            StatusBar1.Panels(1).Text = CType(ActiveMdiChild, GPHForm).FileName
            EnableMenuAndToolbarItems(True, True, False, False)
        ElseIf TypeOf (ActiveMdiChild) Is StatMechForm Then
            StatusBar1.Panels(1).Text = CType(ActiveMdiChild, StatMechForm).FileName
            EnableMenuAndToolbarItems(True, True, False, False)
        Else
            StatusBar1.Panels(1).Text = ""
            EnableMenuAndToolbarItems(False, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Keeps each menu command and its toolbar twin in step. The Print flag covers Print, Print All
    ''' and the toolbar print button together.
    ''' </summary>
    Private Sub EnableMenuAndToolbarItems(ByVal CloseItem As Boolean, ByVal SaveAsItem As Boolean, _
                                          ByVal PrintItem As Boolean, ByVal EditItem As Boolean)
        mnuFileClose.Enabled = CloseItem
        mnuFileSaveAs.Enabled = SaveAsItem
        tlbrSaveAs.Enabled = SaveAsItem
        mnuFilePrint.Enabled = PrintItem
        mnuFilePrintAll.Enabled = PrintItem
        tlbrPrint.Enabled = PrintItem
        mnuEditCopyBitmap.Enabled = EditItem
        tlbrCopyBitmap.Enabled = EditItem
    End Sub

    ''' <summary>
    ''' Forcing Cancel to False lets the main window close even if the flag was already True when
    ''' this handler ran.
    ''' </summary>
    Private Sub ClosingEvent(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' Settings are saved and temporary files removed before MELBEMEX_API is de-initialised, which
    ''' comes last. A temporary file that cannot be deleted because of an IOException is left in
    ''' place.
    ''' </summary>
    Private Sub FormClosedEvent(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The magnifier is a separate shared window, not an MDI child, so it is closed explicitly
        ' here.
        MagnifierForm.Instance.Close()
        Settings.Save()

        ' Delete the temporary files.
        Dim file As String
        ' Every path listed in TempFiles.Inst is attempted, and only IOException is caught around
        ' each delete.
        For Each file In TempFiles.Inst
            Try
                System.IO.File.Delete(file)
            Catch ex As IO.IOException
                ' don't do anything
            End Try
        Next

        WriteToLog("", False)
        WriteToLog("MELBEMEX Exits Successfully", True)

        ' finalize MELBEMEX
        MELBEMEX_API.DeInitialiseMELBEMEX()
    End Sub

    ''' <summary>
    ''' FormLocation is captured here so that the first visible Move has a baseline. Menus are reset
    ''' before any command-line file loads, so the loaded window re-enables its own commands through
    ''' MdiChildActivate.
    ''' </summary>
    Private Sub FormLoadEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OptionsDialog = New OptionsForm
        ' Making the main window the owner keeps the options dialog above it.
        OptionsDialog.Owner = Me
        NewSystemDialog = New NewSystemForm

        ' disable initialised file menu options if melbemex has not been initialised.
        If Not MELBEMEX_API.Initialised Then
            mnuFileNewMpiFile.Enabled = False
            tlbrNewMpiFile.Enabled = False
            mnuClassicInterface.Enabled = False
            tlbrClassicInterface.Enabled = False
        End If

        ' Applies the saved on-top choice to the magnifier before the main window is shown.
        UpdateMagnifierSettings()

        FormLocation = Me.Location

        ' Fills the Recent submenu from the list kept in Settings.RecentFiles.
        CreateRecentFileMenu()

        ' The toolbar's visibility and the menu check mark both come from the saved setting, so
        ' they start in agreement.
        If Settings.ShowMainToolbar Then
            Me.mnuShowToolbar.Checked = True
            Me.ToolStripMain.Visible = True
        Else
            Me.mnuShowToolbar.Checked = False
            Me.ToolStripMain.Visible = False
        End If

        ' statusbar is messed with on creation. tidy it up.
        StatusBar1.Panels(1).Text = ""
        ' Nothing is open yet, so every child-dependent command starts disabled.
        EnableMenuAndToolbarItems(False, False, False, False)

        ' if files are specified on the command line, then load them
        Dim cmdLine() As String = System.Environment.GetCommandLineArgs()
        ' Element 0 of GetCommandLineArgs is the program path, so only later elements are files.
        ' With the program path plus two files, Length is 3, files is resized to upper bound 1
        ' (two slots), and elements 1 and 2 are copied into it.
        If cmdLine.Length > 1 Then
            Dim files(-1) As String
            ReDim Preserve files(cmdLine.Length - 2)
            Array.Copy(cmdLine, 1, files, 0, cmdLine.Length - 1)
            LoadFiles(files)
        End If
    End Sub

    ''' <summary>
    ''' Shifts the magnifier by the same offset the main window moved, keeping their relative
    ''' position. Moves while hidden are ignored and don't update FormLocation. Example: moving from
    ''' (100, 100) to (130, 90) gives dx = 30 and dy = -10, and the magnifier moves by the same
    ''' amounts.
    ''' </summary>
    Private Sub MainForm_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If Me.Visible = True Then
            ' get the difference in position
            Dim dx As Integer = Me.Location.X - FormLocation.X
            Dim dy As Integer = Me.Location.Y - FormLocation.Y

            With MagnifierForm.Instance
                ' move the magnifier window with the parent
                .Location = New Point(.Location.X + dx, .Location.Y + dy)
            End With

            ' keep track of the new position
            FormLocation = Me.Location
        End If
    End Sub

#Region "DragDrop Operations"

    Private Sub MainForm_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        ' DragEnter accepts only FileDrop data, so this cast yields the dropped paths. LoadFiles
        ' sorts them and skips any that don't exist.
        Dim filenames() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        If filenames.Length >= 1 Then
            LoadFiles(filenames)
        End If
    End Sub

    Private Sub MainForm_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Copy is the only effect offered, and only for dragged files; anything else is refused.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

#End Region

#Region "Printing Events"

    ''' <summary>
    ''' PrintPage callback that draws the active graphics window scaled into the page's margin
    ''' rectangle, then ends the job after one page. It reads ActiveMdiChild at print time, so that
    ''' window must still be the active graphics window while pd.Print runs.
    ''' </summary>
    Public Sub PrintSingleGraphicsForm(ByVal sender As System.Object, ByVal pe As PrintPageEventArgs)
        CType(ActiveMdiChild, GraphicsForm).DrawGraphics(pe.Graphics, pe.MarginBounds.Left, _
                                                         pe.MarginBounds.Top, _
                                                         pe.MarginBounds.Width, _
                                                         pe.MarginBounds.Height, _
                                                         True)
        pe.HasMorePages = False
    End Sub

    ''' <summary>
    ''' State shared by FilePrintAllMenu, PrintAllGraphicsForm and IsAnotherFormToPrint across
    ''' PrintPage callbacks. It holds the MdiChildren index of the form being printed, the child
    ''' count captured at the start of the job, and the form to draw on the next page.
    ''' </summary>
    Private printall_current_index As Integer
    Private printall_num_forms As Integer
    Private printall_current_form As Form

    ''' <summary>
    ''' Each page draws the form chosen by the previous lookup, then looks ahead to set
    ''' HasMorePages. Example: with children graphics, data, graphics, the first lookup picks index
    ''' 0. Page one prints it, and the lookahead skips index 1 and picks 2. Page two prints index 2,
    ''' the lookahead finds nothing, and the job ends after two pages.
    ''' </summary>
    Public Sub PrintAllGraphicsForm(ByVal sender As System.Object, ByVal pe As PrintPageEventArgs)
        CType(printall_current_form, GraphicsForm).DrawGraphics(pe.Graphics, pe.MarginBounds.Left, _
                                                                pe.MarginBounds.Top, _
                                                                pe.MarginBounds.Width, _
                                                                pe.MarginBounds.Height, _
                                                                True)

        If IsAnotherFormToPrint() Then
            pe.HasMorePages = True
        Else
            pe.HasMorePages = False
        End If
    End Sub

    ''' <summary>
    ''' Scans from the index after the current one. On the first GraphicsForm it advances
    ''' printall_current_index and printall_current_form to that child as a side effect and returns
    ''' True. When none remains, it returns False and leaves both fields unchanged.
    ''' </summary>
    Private Function IsAnotherFormToPrint() As Boolean
        For i As Integer = printall_current_index + 1 To printall_num_forms - 1
            If TypeOf (MdiChildren(i)) Is GraphicsForm Then
                printall_current_index = i
                printall_current_form = MdiChildren(i)
                Return True
            End If
        Next
        Return False
    End Function

#End Region

#Region "Menu Events"

    Private Sub FileNewSystem(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNewMpiFile.Click, _
        tlbrNewMpiFile.Click
        ' The dialog is refused while a calculation runs, so a new system search can't start
        ' during one.
        If CalculationInProgress Then
            MessageBoxInfo("A calculation is in progress - cannot search for a new system")
            Exit Sub
        End If
        NewSystemDialog.ShowDialog()
    End Sub

    Private Sub FileNewStatMechMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNewStatMech.Click
        ' StatMech windows start empty and need no initialised library, so this command is never
        ' disabled.
        Dim statmechform As New StatMechForm
        statmechform.MdiParent = Me
        statmechform.Show()
        WriteToLog("Created new StatMech file", True)
    End Sub

    Private Sub FileOpenMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click, _
        tlbrOpen.Click
        Dim dlg As New OpenFileDialog

        ' The data and calculation types appear in the filter only when the library is
        ' initialised.
        If MELBEMEX_API.Initialised Then
            dlg.Filter = "MELBEMEX Files (*.mpi, *.mta, *.mtf, *.mxp, *.gph)|*.mpi;*.mta;*.mtf;*.mxp;*.gph" & _
                         "|MELBEMEX Metafile (*.mta, *.mtf)|*.mta;*.mtf" & _
                         "|MELBEMEX Experimental Metafile (*.mxp)|*.mxp" & _
                         "|MELBEMEX Thermodynamic Datafile (*.mpi)|*.mpi" & _
                         "|Multiphase Calculation File (*.gph)|*.gph" & _
                         "|StatMech Input File (*.statmech, *.inp)|*.statmech;*.inp"
        Else
            dlg.Filter = "MELBEMEX Metafile (*.mta;*.mtf)|*.mta;*.mtf" & _
                         "|StatMech Input File (*.statmech, *.inp)|*.statmech;*.inp"
        End If
        ' FilterIndex is 1-based and is restored from the last open. The filter list is shorter
        ' when MELBEMEX is not initialised.
        dlg.FilterIndex = Settings.DefaultOpenFileFilter
        dlg.RestoreDirectory = True
        dlg.FileName = ""
        dlg.InitialDirectory = Settings.WorkingFolder
        dlg.CheckFileExists = True
        ' Several files can be picked at once.
        dlg.Multiselect = True

        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' sort the array of filenames so they are in alphanumerical order
            Dim filenames() As String = dlg.FileNames
            ' Sorting gives a fixed load order, so windows open alphabetically rather than in
            ' selection order.
            Array.Sort(filenames)
            Dim file As String
            For Each file In filenames
                LoadFile(file)
            Next
            ' The next Open starts in the folder of dlg.FileName, and the chosen filter index is
            ' remembered for the next Open as well.
            Settings.WorkingFolder = Path.Combine(Path.GetPathRoot(dlg.FileName), Path.GetDirectoryName(dlg.FileName))
            Settings.DefaultOpenFileFilter = dlg.FilterIndex
        End If
    End Sub

    ''' <summary>
    ''' Save As depends on the child type. Graphics windows write a metafile or a bitmap, and
    ''' StatMech windows save through their own SaveFile. Data and calculation windows copy a file
    ''' on disk to the chosen path. The dialog opens on the window's current name and folder, and it
    ''' is disposed once at the end whichever branch runs.
    ''' </summary>
    Private Sub FileSaveAsMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveAs.Click, _
        tlbrSaveAs.Click
        Dim name As String
        Dim dir As String
        Dim dlg As New SaveFileDialog()
        dlg.FilterIndex = 1
        dlg.RestoreDirectory = True
        dlg.AddExtension = True
        dlg.OverwritePrompt = True

        If TypeOf (ActiveMdiChild) Is GraphicsForm Then
            With CType(ActiveMdiChild, GraphicsForm)
                name = Path.GetFileNameWithoutExtension(.FileName)
                dir = Path.Combine(Path.GetPathRoot(.FileName), Path.GetDirectoryName(.FileName))
                dlg.Filter = "MELBEMEX Metafile (*.mta)|*.mta|Portable Network Graphics (*.png)|*.png|Windows Bitmap (*.bmp)|*.bmp"
                dlg.FileName = name
                dlg.InitialDirectory = dir
                If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' FilterIndex is 1-based and follows the filter order above: 1 is the
                    ' metafile, 2 is PNG and 3 is BMP. Bitmaps are rendered using
                    ' Settings.BitmapWidth and leave the window's FileName and caption unchanged.
                    Select Case dlg.FilterIndex
                        Case 1 ' save as metafile
                            .SaveAsMetafile(dlg.FileName)
                            AddFileToRecentList(dlg.FileName)

                            ' After a metafile save the window stands for the new file, so it is
                            ' marked saved and its caption is updated.
                            .FileUnsaved = False
                            .FileName = dlg.FileName
                            .SetCaption()
                        Case 2
                            .SaveAsBitmap(dlg.FileName, ImageFormat.Png, Settings.BitmapWidth)
                        Case 3
                            .SaveAsBitmap(dlg.FileName, ImageFormat.Bmp, Settings.BitmapWidth)
                    End Select

                    ' Only a metafile save names the window after the saved file.
                    If dlg.FilterIndex = 1 Then
                        .FileName = Path.ChangeExtension(dlg.FileName, ".mta")
                        .SetCaption()
                    End If
                End If
            End With
        ElseIf TypeOf (ActiveMdiChild) Is StatMechForm Then
            With CType(ActiveMdiChild, StatMechForm)
                name = Path.GetFileNameWithoutExtension(.FileName)
                dir = Path.Combine(Path.GetPathRoot(.FileName), Path.GetDirectoryName(.FileName))
                dlg.Filter = "StatMech File (*.statmech)|*.statmech"
                dlg.FileName = name
                dlg.InitialDirectory = dir
                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    .SaveFile(dlg.FileName)
                    AddFileToRecentList(dlg.FileName)
                End If
            End With
        ElseIf TypeOf (ActiveMdiChild) Is MPIForm Then
            With CType(ActiveMdiChild, MPIForm)
                name = Path.GetFileNameWithoutExtension(.FileName)
                dir = Path.Combine(Path.GetPathRoot(.FileName), Path.GetDirectoryName(.FileName))
                dlg.Filter = "Thermodynamic Data File (*.mpi)|*.mpi"
                dlg.FileName = name
                dlg.InitialDirectory = dir
                If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The data window's contents are copied from its MPIName file over the chosen
                    ' path. True allows overwriting, which the dialog has already confirmed with
                    ' the user.
                    File.Copy(.MPIName, dlg.FileName, True)

                    ' update the list of filenames
                    .FileUnsaved = False
                    .FileName = dlg.FileName
                    .SetCaption()
                    AddFileToRecentList(dlg.FileName)
                End If
            End With
        ElseIf TypeOf (ActiveMdiChild) Is GPHForm Then
            With CType(ActiveMdiChild, GPHForm)
                name = Path.GetFileNameWithoutExtension(.FileName)
                dir = Path.Combine(Path.GetPathRoot(.FileName), Path.GetDirectoryName(.FileName))
                dlg.Filter = "Multiphase Calculation File (*.gph)|*.gph"
                dlg.FileName = name
                dlg.InitialDirectory = dir
                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The file at the window's current path is copied to the new path, and the
                    ' window then points at the copy.
                    File.Copy(.FileName, dlg.FileName, True)
                    ' update the list of filenames
                    .FileName = dlg.FileName
                    ' The caption for this window type comes from CreateCaptionFromPath rather
                    ' than SetCaption.
                    .Text = CreateCaptionFromPath(dlg.FileName, False)
                    AddFileToRecentList(dlg.FileName)
                End If
            End With
        End If
        dlg.Dispose()
    End Sub

    ' =========== Menu -> File -> Print =======
    Private Sub FilePrintMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrint.Click, _
        tlbrPrint.Click
        ' Does nothing unless the active child is a graphics window. Pages are landscape with
        ' margins of 50 hundredths of an inch on each side.
        If TypeOf (ActiveMdiChild) Is GraphicsForm Then
            Dim pdlg As New PrintDialog()
            Dim pd As New PrintDocument()
            pdlg.AllowPrintToFile = True
            pdlg.AllowSelection = False
            pdlg.AllowSomePages = False
            pdlg.Document = pd
            pd.DefaultPageSettings.Landscape = True
            pd.DefaultPageSettings.Margins = New Printing.Margins(50, 50, 50, 50)
            pd.DocumentName = "MELBEMEX Studio - " & Path.GetFileName(CType(ActiveMdiChild, GraphicsForm).FileName)

            If pdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The handler is attached just around Print, so PrintSingleGraphicsForm runs only
                ' for this job.
                AddHandler pd.PrintPage, AddressOf PrintSingleGraphicsForm
                pd.Print()
                RemoveHandler pd.PrintPage, AddressOf PrintSingleGraphicsForm
            End If

            pd.Dispose()
            pdlg.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Prints every open graphics window, one per page, after a yes/no confirmation. Children of
    ''' other types are skipped.
    ''' </summary>
    Private Sub FilePrintAllMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrintAll.Click
        Dim pdlg As New PrintDialog()
        Dim pd As New PrintDocument()

        If MessageBoxYesNo("This will print all currently open graphics windows. Do you want to proceed?") = Windows.Forms.DialogResult.Yes Then
            pdlg.AllowPrintToFile = True
            pdlg.AllowSelection = False
            pdlg.AllowSomePages = False
            pdlg.Document = pd
            pd.DefaultPageSettings.Landscape = True
            pd.DefaultPageSettings.Margins = New Printing.Margins(50, 50, 50, 50)
            ' One-sided printing is requested for the whole job.
            pd.DefaultPageSettings.PrinterSettings.Duplex = Drawing.Printing.Duplex.Simplex
            pd.DocumentName = "MELBEMEX Studio - Print All"

            If pdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                AddHandler pd.PrintPage, AddressOf PrintAllGraphicsForm
                ' Starting at -1 makes the first lookup begin at child 0. That lookup runs before
                ' Print so that printall_current_form is set for page one. When no graphics window
                ' is open, nothing is sent to the printer.
                printall_current_index = -1
                printall_num_forms = Me.MdiChildren.Length
                If IsAnotherFormToPrint() Then pd.Print()
                RemoveHandler pd.PrintPage, AddressOf PrintAllGraphicsForm
            End If

            pd.Dispose()
            pdlg.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Reached only with an active child, because MdiChildActivate disables this item when there is
    ''' none.
    ''' </summary>
    Private Sub FileCloseMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileClose.Click
        ActiveMdiChild.Close()
    End Sub

    Private Sub FileExitMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        ' Closing the main window ends the program; Mono's Application.Exit would skip FormClosed,
        ' where the settings are saved.
        Close()
    End Sub

    Private Sub EditCopyBitmapMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCopyBitmap.Click, _
                tlbrCopyBitmap.Click
        ' The type is checked again because both the menu item and the toolbar button route here.
        If TypeOf (ActiveMdiChild) Is GraphicsForm Then
            CType(ActiveMdiChild, GraphicsForm).CopyBitmapToClipboard()
        End If
    End Sub

    ' =========== Menu -> Tools -> Calculations ===========
    Private Sub mnuClassicInterface_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClassicInterface.Click, tlbrClassicInterface.Click
        ' Launches melbemex.exe, whose path is built from the running program's path (argument 0),
        ' minimised and in the saved working folder. Win32 error code 2 is reported as a missing
        ' executable. Other start failures show their message.
        Dim ExeProc As New System.Diagnostics.Process
        Dim working_path As String = Settings.WorkingFolder
        Dim melbemex_path As String

        melbemex_path = ChangeFileName(Environment.GetCommandLineArgs(0), "melbemex.exe")

        ' start the classic interface
        ExeProc.StartInfo.FileName = melbemex_path
        ExeProc.StartInfo.WorkingDirectory = working_path
        ' With UseShellExecute False, the file is started directly as an executable rather than
        ' through the shell.
        ExeProc.StartInfo.UseShellExecute = False
        ExeProc.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
        Try
            ExeProc.Start()
        Catch ex As System.ComponentModel.Win32Exception
            Const FILE_NOT_FOUND = 2
            If ex.NativeErrorCode = FILE_NOT_FOUND Then
                MessageBoxError("Could not find the MELBEMEX Classic Interface exe.")
            Else
                MessageBoxError("Error running MELBEMEX Classic Interface." & vbNewLine & ex.Message)
            End If
        Catch ex As Exception
            MessageBoxError(ex.Message & vbNewLine & ex.ToString)
            MessageBoxError("Error running MELBEMEX Classic Interface." & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub Options(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
        ' Options are saved only when the dialog returns OK; on any other result SaveOptions isn't
        ' called.
        If OptionsDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            OptionsDialog.SaveOptions()
        End If
    End Sub

    Private Sub PermitInfo(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPermitInfo.Click
        Dim f As New PermitForm
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub mnuShowToolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowToolbar.Click
        ' Toggles the toolbar and stores the choice in Settings, which the Load handler reads on
        ' the next start.
        If mnuShowToolbar.Checked Then
            mnuShowToolbar.Checked = False
            ToolStripMain.Visible = False
            Settings.ShowMainToolbar = False
        Else
            mnuShowToolbar.Checked = True
            ToolStripMain.Visible = True
            Settings.ShowMainToolbar = True
        End If
    End Sub

    Private Sub ArrangeWindowsMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWindowCascade.Click, _
        mnuWindowVertical.Click, mnuWindowHorizontal.Click
        ' One handler serves three menu items and picks the layout by comparing sender.
        If sender.Equals(mnuWindowCascade) Then
            Me.LayoutMdi(MdiLayout.Cascade)
        ElseIf sender.Equals(mnuWindowVertical) Then
            Me.LayoutMdi(MdiLayout.TileVertical)
        ElseIf sender.Equals(mnuWindowHorizontal) Then
            Me.LayoutMdi(MdiLayout.TileHorizontal)
        End If
    End Sub

    Private Sub CloseAllMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWindowCloseAll.Click
        ' Iterate while there are active children
        Do While Not ActiveMdiChild Is Nothing
            ActiveMdiChild.Close()
        Loop
    End Sub

    Private Sub HelpAboutMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim aboutform As New AboutForm
        aboutform.ShowDialog(Me)
        aboutform.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' Matches the signature of LoadFiles.
    ''' </summary>
    Public Delegate Sub LoadFilesDelegate(ByVal filename() As String)

    ''' <summary>
    ''' Sorts the caller's array in place, then loads each path that exists and silently skips
    ''' missing ones. LoadFile reports its own errors, so one bad file doesn't stop the rest.
    ''' </summary>
    Public Sub LoadFiles(ByVal filenames() As String)
        ' sort the array of filenames so they are in alphanumerical order
        Array.Sort(filenames)
        Dim file As String
        For Each file In filenames
            If System.IO.File.Exists(file) Then LoadFile(file)
        Next
    End Sub

    ''' <summary>
    ''' Dispatch is by extension, ignoring case. Unknown extensions are silently ignored. Data
    ''' (.mpi) and calculation (.gph) files need MELBEMEX_API to be initialised; metafiles and
    ''' StatMech files do not.
    ''' </summary>
    Public Sub LoadFile(ByVal filename As String)
        ' Example: "Run1.MTA" gives ".MTA", which lowers to ".mta" and loads as a metafile. A name
        ' with no extension gives an empty string and matches no case.
        Dim ext As String = Path.GetExtension(filename)
        Dim msg As String = "MELBEMEX has not been initialised. This type of file cannot be loaded."
        Try
            Select Case LCase(ext)
                Case ".mta", ".mtf", ".mxp"
                    ' An empty display name makes the file's own full path the name shown.
                    LoadMetafile(filename, "")
                Case ".mpi"
                    If MELBEMEX_API.Initialised Then
                        LoadMPIFile(filename)
                    Else
                        MessageBoxError(msg)
                    End If
                Case ".gph"
                    If MELBEMEX_API.Initialised Then
                        LoadGPHFile(filename)
                    Else
                        MessageBoxError(msg)
                    End If
                Case ".statmech", ".inp"
                    LoadStatMechFile(filename)
            End Select
        Catch ex As Exception
            ' Exceptions from any loader end up here, including the one LoadMetafile rethrows, and
            ' are shown with the file name and details.
            MessageBoxError("There was an error while loading file:" & vbNewLine & filename & vbNewLine & vbNewLine & _
                            ex.Message & vbNewLine & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The library is given a temporary copy of the data file rather than the original, together
    ''' with a new temporary .mpr file.
    ''' </summary>
    Public Sub LoadMPIFile(ByVal Filename As String)
        Dim FullFilename As String = System.IO.Path.GetFullPath(Filename)
        Dim mpr_file As String = TempFiles.Inst.CreateTempFile(".mpr")
        Dim mpi_file As String = TempFiles.Inst.CopyToTempFile(FullFilename, ".mpi")
        Dim rc As Integer

        rc = MELBEMEX_API.OpenDataFile(mpi_file, mpr_file)
        ' A nonzero return code counts as failure: it is shown and logged, and no window opens and
        ' no recent entry is added.
        If rc <> 0 Then
            MessageBoxError("There was an error (Code=" & rc & ") opening the MPI file:" & vbNewLine & Filename)
            WriteToLog("Error code " & rc & " opening MPI file: " & FullFilename, True)
        Else
            ' The window receives both the original full path and the two temporary paths.
            Dim mpiform As New MPIForm(FullFilename, mpi_file, mpr_file)
            mpiform.MdiParent = Me
            mpiform.Show()
            WriteToLog("Opened MPI file: " & FullFilename, True)
            WriteToLog("using temporary file: " & mpi_file, True)
            AddFileToRecentList(Filename)
        End If
    End Sub

    ''' <summary>
    ''' MdiParent is set before Initialise. When Initialise returns False, the form is closed
    ''' without being shown, and nothing is logged or added to the recent list.
    ''' </summary>
    Public Sub LoadGPHFile(ByVal Filename As String)
        Dim FullFilename As String = System.IO.Path.GetFullPath(Filename)
        Dim gph_form As New GPHForm(FullFilename)
        gph_form.MdiParent = Me

        If gph_form.Initialise() Then
            gph_form.Show()
            AddFileToRecentList(FullFilename)
            WriteToLog("Opened GPH file: " & FullFilename, True)
        Else
            gph_form.Close()
        End If
    End Sub

    Public Sub LoadStatMechFile(ByVal Filename As String)
        Dim sm_form As New StatMechForm
        sm_form.MdiParent = Me

        ' No checks are made here; exceptions from OpenFile propagate to LoadFile's handler.
        sm_form.OpenFile(Filename)
        sm_form.Show()
        WriteToLog("Opened StatMech file: " & Filename, True)
        AddFileToRecentList(Filename)
    End Sub

    ''' <summary>
    ''' Reads Filename into a new graphics window and returns it, or returns Nothing when the file
    ''' doesn't exist. DisplayFilename lets the contents come from one file while the window is
    ''' named after another and marked unsaved. Example: loading a temporary file with
    ''' DisplayFilename "result.mta" gives a caption from the full path of result.mta and puts that
    ''' path on the recent list, while the log records both names.
    ''' </summary>
    Public Function LoadMetafile(ByVal Filename As String, Optional ByVal DisplayFilename As String = "") As GraphicsForm
        LoadMetafile = Nothing

        Dim filenum As Integer
        Dim FullFilename As String = System.IO.Path.GetFullPath(Filename)
        Dim RealFilename As String
        Dim gform = New GraphicsForm(FullFilename)

        ' if DisplayFilename has not been specified then use FullFilename
        If DisplayFilename = "" Then
            RealFilename = FullFilename
        Else
            RealFilename = System.IO.Path.GetFullPath(DisplayFilename)
            gform.FileUnsaved = True
            gform.FileName = RealFilename
        End If

        If Not (FullFilename.Equals(Nothing) Or FullFilename.Equals(String.Empty)) AndAlso File.Exists(FullFilename) Then
            gform.MdiParent = Me
            gform.SetCaption()
            gform.mnuContextReload.Visible = True

            'Set cursor as hourglass
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Try
                ' FreeFile supplies a VB file number that the form's LoadMetafile reads through.
                ' On failure, the Catch closes that number before rethrowing the original
                ' exception.
                filenum = FreeFile()
                gform.LoadMetafile(filenum)
                System.Windows.Forms.Cursor.Current = Cursors.Default
                gform.Show()
                gform.Refresh()

                LoadMetafile = gform
            Catch
                gform.Close()
                WriteToLog("Error opening metafile: " & FullFilename, True)
                FileClose(filenum)
                Throw
            End Try

            If RealFilename <> FullFilename Then
                WriteToLog("Opened metafile: " & RealFilename & " (real filename: " & FullFilename & ")", True)
            Else
                WriteToLog("Opened metafile: " & FullFilename, True)
            End If

            ' The display name is what gets recorded, and AddFileToRecentList adds it only if that
            ' path exists.
            AddFileToRecentList(RealFilename)
        End If
    End Function

    ''' <summary>
    ''' Repaints every MDI child, whatever its type.
    ''' </summary>
    Public Sub RefreshAllChildWindows()
        Dim frm As Form
        For Each frm In Me.MdiChildren
            frm.Refresh()
        Next
    End Sub

#Region "Magnifier Window"
    Public Sub UpdateMagnifierSettings()
        ' With the on-top setting, the magnifier floats above all windows and no longer belongs to
        ' the main window. Otherwise it is owned by the main window, which keeps it above that
        ' window and minimises it along with it. Flipping ShowInTaskbar twice leaves its value as
        ' it was.
        If Settings.MagnifierOnTop = True Then
            MagnifierForm.Instance.TopMost = True
            MagnifierForm.Instance.Owner = Nothing
            ' Mono leaves a shown form whose owner is cleared under its hidden parking window, so
            ' it never shows again; toggling ShowInTaskbar gives it a new top-level window.
            MagnifierForm.Instance.ShowInTaskbar = Not MagnifierForm.Instance.ShowInTaskbar
            MagnifierForm.Instance.ShowInTaskbar = Not MagnifierForm.Instance.ShowInTaskbar
        Else
            MagnifierForm.Instance.TopMost = False
            MagnifierForm.Instance.Owner = Me
        End If
    End Sub
#End Region

#Region "Recent Files"
    ''' <summary>
    ''' Keeps Settings.RecentFiles most-recent-first across slots 0 to 20 with no duplicates. Paths
    ''' that don't exist are ignored, leaving the list and menu unchanged. Matching is an exact
    ''' string comparison, so the same file spelled differently becomes a separate entry.
    ''' </summary>
    Public Sub AddFileToRecentList(ByVal filename As String)
        ' run through the settings list
        ' if the new file is in the list, move it to the top
        ' otherwise, move up the entries of the list, with the
        ' last being dropped.
        If File.Exists(filename) Then
            Dim i As Integer
            Dim found As Integer = -1
            Dim newIndex As Integer

            ' search the recently opened file list for the specified file
            For i = 0 To 20
                If Settings.RecentFiles(i) = filename Then
                    found = i
                    Exit For
                End If
            Next

            ' if the file was not found at the start of the list, move it there
            If found <> 0 Then
                ' Example: a file found at index 5 gives newIndex 4. Entries 4..0 move to 5..1,
                ' overwriting the old copy at 5, and the file goes to slot 0. A new file gives
                ' newIndex 19, so entries 19..0 move to 20..1 and the old entry at 20 is lost.
                If found = -1 Then
                    ' if the file is not in the list, the last entry will be dropped
                    newIndex = 19
                Else
                    ' if the file was found, it will be copied over
                    newIndex = found - 1
                End If

                ' move up the entries, starting with the oldest
                For i = newIndex To 0 Step -1
                    ' Walking downward copies each entry one slot later before that entry's own
                    ' slot is overwritten.
                    Settings.RecentFiles(i + 1) = Settings.RecentFiles(i)
                Next

                ' put the new file at the start of the list
                Settings.RecentFiles(0) = filename
            End If

            ' recreate the file menu with the new recently opened files
            CreateRecentFileMenu()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the Recent submenu from scratch. Empty slots are skipped, but labels use the slot
    ''' index, so the numbering can jump. Each item carries its path in Tag for RecentFileMenu.
    ''' </summary>
    Private Sub CreateRecentFileMenu()
        Dim mnuItem As ToolStripMenuItem
        Dim i As Integer

        mnuFileRecent.DropDownItems.Clear()
        For i = 0 To 20
            If Settings.RecentFiles(i) <> "" Then
                mnuItem = New ToolStripMenuItem

                mnuItem.Text = CStr(i) & " " & Settings.RecentFiles(i)
                mnuItem.Tag = Settings.RecentFiles(i)
                mnuFileRecent.DropDownItems.Add(mnuItem)

                AddHandler mnuItem.Click, AddressOf RecentFileMenu
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the path stored in the clicked item's Tag through LoadFile. An unknown extension does
    ''' nothing, and loading errors are reported there.
    ''' </summary>
    Private Sub RecentFileMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnuItem As ToolStripMenuItem

        mnuItem = CType(sender, ToolStripMenuItem)

        LoadFile(CStr(mnuItem.Tag))
    End Sub
#End Region

End Class
