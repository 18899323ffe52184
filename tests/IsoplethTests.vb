''' <summary>
''' The mapped (isopleth) diagram, behind the licence check: an open MPI window's Mapped tab traces
''' the stand-in's boundaries into an IsoplethForm, and a click on the finished diagram labels the
''' stable phases there. Stand-in model: Fe BCC to 1811 K then LIQUID; Cr BCC to 2180 K, LIQUID to
''' 2944 K, then GAS; O always GAS.
''' </summary>
Public Class IsoplethTests

    <Fact>
    Public Sub MappedCalculationDrawsTheBoundariesWhereTheStablePhasesChange()
        Dim main As MainForm = NewMainForm()
        Dim iso As IsoplethForm = RunMapped(main, "fecr.mpi", "300", "3000")
        Assert.Equal("Isopleth - Finished", iso.Text)
        ' One line per boundary, across the whole composition line, at its temperature.
        Dim lines = Drawn(Of GraphicsForm.MELBEMEXMetafile.Join)(iso).GroupBy(Function(j) Math.Round(j.Y)).ToList()
        Assert.Equal({1811.0, 2180.0, 2944.0}, lines.Select(Function(g) g.Key).OrderBy(Function(t) t))
        Assert.All(lines, Sub(g) Assert.Equal(1.0, g.Max(Function(j) j.X), 5))
        Assert.Equal("Binary System Fe-Cr", Drawn(Of GraphicsForm.MELBEMEXMetafile.Axis)(iso).Single().Title)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub ClickOnTheFinishedDiagramLabelsTheStablePhasesThere()
        Dim main As MainForm = NewMainForm()
        Dim iso As IsoplethForm = RunMapped(main, "fecr.mpi", "300", "3000")
        Dim area As Control = FindControl(iso, "GraphicsArea")
        ' Pixel of (x = 0.3, 2000 K), from the form's own device-to-diagram mapping.
        Dim sz As Drawing.Size = area.ClientRectangle.Size
        Dim p0 As PointD = iso.GetUserCoords(iso.DeviceToMELBEMEX(New PointD(0, 0), sz))
        Dim p1 As PointD = iso.GetUserCoords(iso.DeviceToMELBEMEX(New PointD(sz.Width, sz.Height), sz))
        Dim px As Integer = CInt((0.3 - p0.X) / (p1.X - p0.X) * sz.Width)
        Dim py As Integer = CInt((2000 - p0.Y) / (p1.Y - p0.Y) * sz.Height)
        Dim found As String = Nothing
        Answering(Sub() area.GetType().GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                      Invoke(area, {New MouseEventArgs(MouseButtons.Left, 1, px, py, 0)}),
                  "Add Label", Sub(dlg) found = FindControl(dlg, "txtPhasesFound").Text)
        Assert.Equal("BCC + LIQUID", found)
        Dim label = Drawn(Of GraphicsForm.MELBEMEXMetafile.Label)(iso).Last()
        Assert.Equal("|I|KBCC + LIQUID", label.Text)
        Assert.InRange(label.Y, 1980, 2020)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub KgInputOnAnAmountDiagramIsConvertedToMoleFractions()
        Dim main As MainForm = NewMainForm()
        Dim iso As IsoplethForm = RunMapped(main, "feo.mpi", "500", "2000",
                                            Sub(mpi)
                                                CType(FindControl(mpi, "cmbCalcMappedDiagType"), ComboBox).SelectedIndex = 1   ' amount
                                                CType(FindControl(mpi, "cmbCalcMappedCompUnits"), ComboBox).SelectedIndex = 0  ' kg
                                                CType(FindControl(mpi, "cmbCalcMappedTempUnit"), ComboBox).SelectedIndex = 1   ' °C
                                                Dim start = FindControl(mpi, "tabCalcMappedComp1").Controls.Find("CompValue", True)
                                                start.First(Function(c) CInt(c.Tag) = 1).Text = "0.7"
                                                start.First(Function(c) CInt(c.Tag) = 2).Text = "0.3"
                                            End Sub)
        Dim nFe As Double = 0.7 / 55.845, nO As Double = 0.3 / 15.9994
        Dim texts = Drawn(Of GraphicsForm.MELBEMEXMetafile.Label)(iso).Select(Function(l) l.Text).ToList()
        Assert.Contains(String.Format("{0:0.000000E+00}", nFe / (nFe + nO)), texts)
        Assert.Contains(String.Format("{0:0.000000E+00}", nO / (nFe + nO)), texts)
        Assert.Equal("Mole Fraction of O", Drawn(Of GraphicsForm.MELBEMEXMetafile.Axis)(iso).Single().XAnnotation)
        ' Fe melts at 1811 K = 1537.85 °C; nothing else changes between 500 and 2000 °C.
        Assert.All(Drawn(Of GraphicsForm.MELBEMEXMetafile.Join)(iso), Sub(j) Assert.Equal(1537.85, j.Y, 1))
        main.Dispose()
    End Sub

    <Fact>
    Public Sub RunWithNoBoundaryInItsRangeStillEndsAndReleasesTheWindow()
        Dim main As MainForm = NewMainForm()
        Dim iso As IsoplethForm = RunMapped(main, "fecr.mpi", "300", "1000")
        Assert.Equal("Isopleth - Finished", iso.Text)
        Assert.Empty(Drawn(Of GraphicsForm.MELBEMEXMetafile.Join)(iso))
        Assert.False(MELBEMEX_API.CalculationInProgress)
        Assert.True(FindControl(main.MdiChildren.OfType(Of MPIForm).Single(), "TabControl").Enabled)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub ClosingTheDiagramDuringTheRunAsksAndStopsIt()
        Dim main As MainForm = NewMainForm()
        Dim iso As IsoplethForm = RunMapped(main, "fecr.mpi", "300", "3000", Sub(mpi) FindControl(mpi, "txtCalcMappedNumSteps").Text = "200", False)
        Dim limit As Date = Date.Now.AddSeconds(30)
        While Not Drawn(Of GraphicsForm.MELBEMEXMetafile.Join)(iso).Any() AndAlso Date.Now < limit
            Application.DoEvents()
        End While
        Answering(Sub() iso.Close(), "Yes")
        WaitFinished(iso)
        Assert.Equal("Isopleth - Finished (aborted early by user)", iso.Text)
        Assert.False(iso.IsDisposed)
        Assert.True(Drawn(Of GraphicsForm.MELBEMEXMetafile.Join)(iso).Select(Function(j) Math.Round(j.Y)).Distinct().Count() < 3)
        main.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the .mpi in the main window, sets the Mapped tab's temperatures (and whatever setup
    ''' does), clicks Calculate and, unless told not to, waits for the run to finish.
    ''' </summary>
    Private Function RunMapped(main As MainForm, mpiFile As String, tLow As String, tHigh As String,
                               Optional setup As Action(Of MPIForm) = Nothing, Optional wait As Boolean = True) As IsoplethForm
        main.LoadMPIFile(DataFile(mpiFile))
        Dim mpi As MPIForm = main.MdiChildren.OfType(Of MPIForm).Single()
        CType(FindControl(mpi, "TabControl"), TabControl).SelectedTab = FindControl(mpi, "tabMappedCalc")
        FindControl(mpi, "txtCalcMappedTempLow").Text = tLow
        FindControl(mpi, "txtCalcMappedTempHigh").Text = tHigh
        FindControl(mpi, "txtCalcMappedNumSteps").Text = "20"
        CType(FindControl(mpi, "cmbCalcMappedTempUnit"), ComboBox).SelectedIndex = 0   ' K, whatever the default unit
        If setup IsNot Nothing Then setup(mpi)
        ' As under Application.Run, so the worker's completion comes back to this thread.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        CType(FindControl(mpi, "butCalculateMapped"), Button).PerformClick()
        Dim iso As IsoplethForm = main.MdiChildren.OfType(Of IsoplethForm).Single()
        If wait Then WaitFinished(iso)
        Return iso
    End Function

    Private Sub WaitFinished(iso As IsoplethForm)
        Dim limit As Date = Date.Now.AddSeconds(60)
        While MELBEMEX_API.CalculationInProgress AndAlso Date.Now < limit
            Application.DoEvents()
        End While
        Assert.True(iso.CalculationFinished)
    End Sub

    ''' <summary>The diagram's own drawing objects of one kind, in order.</summary>
    Private Function Drawn(Of T)(iso As GraphicsForm) As List(Of T)
        Dim mta = GetType(GraphicsForm).GetField("mtafile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(iso)
        Return CType(mta, IEnumerable).OfType(Of T)().ToList()
    End Function

End Class
