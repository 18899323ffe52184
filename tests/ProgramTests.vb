''' <summary>
''' Start-up, settings, options and the main window's own dialogs.
''' </summary>
Public Class ProgramTests

    ''' <summary>
    ''' StartProgram runs only once per test run, so StartResult holds what the first call to
    ''' Initialise returned. Here that result is -2: the library stays uninitialised and the engine
    ''' menu items are disabled, while permit info and new stat-mech files stay available.
    ''' </summary>
    <Fact>
    Public Sub StartUpWithTheStandInRefusesThePermitAndDisablesEngineItems()
        Dim main As MainForm = NewMainForm()
        Assert.Equal(-2, StartResult)
        Assert.False(MELBEMEX_API.Initialised)
        Dim items = main.MainMenuStrip.Items
        Assert.False(FindMenuItem(items, "mnuFileNewMpiFile").Enabled)
        Assert.False(FindMenuItem(items, "mnuClassicInterface").Enabled)
        Assert.True(FindMenuItem(items, "mnuPermitInfo").Enabled)
        Assert.True(FindMenuItem(items, "mnuFileNewStatMech").Enabled)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub SettingsAreKeptAcrossSaveAndLoad()
        StartProgram()
        ' Each setting is changed again after Save, so values that match after Load show they came
        ' from the file.
        Settings.ShowMainToolbar = False
        Settings.BitmapWidth = 777
        Settings.TempUnitDefault = Units.Temperature.Unit.Fahrenheit
        Settings.RecentFiles(3) = "/tmp/recent.mta"
        Settings.UseShortcutWorkingFolder = True
        Settings.Save()
        Settings.ShowMainToolbar = True
        Settings.BitmapWidth = 1
        Settings.RecentFiles(3) = ""
        Settings.Load()
        Assert.False(Settings.ShowMainToolbar)
        Assert.Equal(777, Settings.BitmapWidth)
        Assert.Equal(Units.Temperature.Unit.Fahrenheit, Settings.TempUnitDefault)
        Assert.Equal("/tmp/recent.mta", Settings.RecentFiles(3))
        ' With the shortcut's folder chosen, the working folder is the folder the program starts in.
        Assert.Equal(Directory.GetCurrentDirectory(), Settings.WorkingFolder)
        ' Restored and saved again, so later loads start with the toolbar shown and the working
        ' folder not taken from the shortcut.
        Settings.UseShortcutWorkingFolder = False
        Settings.ShowMainToolbar = True
        Settings.Save()
    End Sub

    <Fact>
    Public Sub OptionsSaveValidEntriesAndRevertOutOfRangeOnes()
        Dim main As MainForm = NewMainForm()
        ' This stored value is what an out-of-range entry falls back to.
        Settings.GraphicsDefaultWidth = 1000
        Dim dlg As New OptionsForm With {.Owner = main}
        dlg.Show()
        FindControl(dlg, "txtGraphicsDefaultWidth").Text = "2000"
        FindControl(dlg, "txtGraphicsBitmapWidth").Text = "800"
        FindControl(dlg, "txtSystemResize").Text = "20000"
        CType(FindControl(dlg, "cmbDefTempUnit"), ComboBox).SelectedIndex = 1
        dlg.SaveOptions()
        ' The 2000 entry is refused and both the setting and the text box go back to 1000. The 800
        ' is kept, 20000 ends as 100, and index 1 of the unit list is Celsius.
        Assert.Equal(1000, Settings.GraphicsDefaultWidth)
        Assert.Equal("1000", FindControl(dlg, "txtGraphicsDefaultWidth").Text)
        Assert.Equal(800, Settings.BitmapWidth)
        Assert.Equal(100, Settings.SystemResize)
        Assert.Equal(Units.Temperature.Unit.Celsius, Settings.TempUnitDefault)
        ' Text that is not a number reverts too.
        FindControl(dlg, "txtGraphicsDefaultWidth").Text = "abc"
        ' Empty text also counts as not a number, and the 800 saved above comes back.
        FindControl(dlg, "txtGraphicsBitmapWidth").Text = ""
        dlg.SaveOptions()
        Assert.Equal("1000", FindControl(dlg, "txtGraphicsDefaultWidth").Text)
        Assert.Equal("800", FindControl(dlg, "txtGraphicsBitmapWidth").Text)
        dlg.Close()
        main.Dispose()
    End Sub

    <Fact>
    Public Sub AddShortcutsToSendToWritesAShortcutToTheProgram()
        StartProgram()
        Dim link As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Windows", "SendTo", "MELBEMEX Studio.lnk")
        ' Deleted first, so its presence afterwards shows the button wrote it.
        File.Delete(link)
        Dim dlg As New OptionsForm
        dlg.Show()
        ' The options window is passed as the form to keep, so only the confirmation box is
        ' closed; its text must be non-null.
        Dim message As String = WithDialogsClosed(Sub() CType(FindControl(dlg, "butAddShortcutToSendTo"), Button).PerformClick(), dlg)
        Assert.NotNull(message)
        ' The link is read as text and must hold a TargetPath= line with the running program's
        ' path.
        Assert.Contains("TargetPath=" & Application.ExecutablePath, File.ReadAllText(link))
        dlg.Close()
    End Sub

    <Fact>
    Public Sub StatMechFileOpensAndSavesUnderANewName()
        Dim main As MainForm = NewMainForm()
        main.LoadStatMechFile(DataFile("water.inp"))
        Dim sm As StatMechForm = main.MdiChildren.OfType(Of StatMechForm).Single()
        Assert.Equal(DataFile("water.inp"), sm.FileName)
        FindControl(sm, "txtStatMech").Text &= "! edited" & vbNewLine
        Dim saved As String = Path.Combine(NewTempFolder(), "water.statmech")
        ' Saving to a new path makes it the window's file name and caption, and writes the
        ' original text plus the added line.
        sm.SaveFile(saved)
        Assert.Equal(saved, sm.FileName)
        Assert.Equal(Utils.CreateCaptionFromPath(saved), sm.Text)
        Assert.Equal(File.ReadAllText(DataFile("water.inp")) & "! edited" & vbNewLine, File.ReadAllText(saved))
        main.Dispose()
    End Sub

End Class
