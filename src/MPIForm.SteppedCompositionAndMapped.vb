' Runs the form's stepped composition calculation, its mapped (isopleth) calculation and a batch
' run of an external command-line program. Both calculations read compositions from text boxes
' whose Tag is the component index. They configure composition groups, temperature and pressure
' through MELBEMEX_API, then hand the work to BackgroundWorker threads. The DoWork handlers call
' the library on the worker thread, and the completion handlers report results and reset the
' shared Calculating and CalculationInProgress flags. The mapped worker draws through AddPoint,
' which marshals Position and Join calls onto the IsoplethForm's thread with Invoke, and it polls
' the shared StopCalculation flag to end early. PlotIsoplethAxes must run before that worker
' starts, because it draws the axes that AddPoint's points land on.
Imports System.ComponentModel
Imports MELBEMEX.AssemblyInfo

Partial Public NotInheritable Class MPIForm
    Inherits Form

    ''' <summary>
    ''' Holds a temperature range, its step size and its step count as one argument object with
    ''' public fields.
    ''' </summary>
    Private Class SteppedTempData
        Public TempMin As Double
        Public TempMax As Double
        Public TempStep As Double
        Public NumSteps As Integer
    End Class
    ''' <summary>
    ''' Snapshot passed as the BackgroundWorker argument, so the worker reads the start and end
    ''' compositions and the per-component step without touching form controls. The arrays are
    ''' indexed from 1 to NumComps, and index 0 is not filled.
    ''' </summary>
    Private Class SteppedCompData
        Public Comp1() As Double
        Public Comp2() As Double
        Public CompStep() As Double
        Public NumSteps As Integer
        Public NumComps As Integer
        ''' <summary>
        ''' True when the entered values are amounts (units combo index 1), False for mass.
        ''' </summary>
        Public CompInAmount As Boolean
    End Class


#Region "Stepped Composition Calculation"
    ''' <summary>
    ''' Reads the start and end compositions and the step count from the stepped tab and registers
    ''' them with the library as two composition groups. It then starts SteppedCompThread with a
    ''' SteppedCompData snapshot. It returns as soon as the worker is started; progress and
    ''' completion come back through the shared handlers below.
    ''' </summary>
    Private Sub DoSteppedCompCalculation()


        ' Display the stepped composition calulation results in GPH multiboxes
        Dim CompData1(_complist.Count) As Double
        ' These arrays, like CompData1, are declared with upper bound Count, giving Count+1
        ' elements, so control Tags, which are component indices from 1, index them directly.
        Dim CompData2(_complist.Count) As Double
        Dim CompStep(_complist.Count) As Double
        Dim NumComps As Integer

        Dim CompInAmount As Boolean
        Dim cboIndex As Integer = cmbCalcSteppedCompUnits.SelectedIndex
        ' Index 1 means amount. Any other index, including -1 when nothing is selected, means
        ' mass.
        CompInAmount = cboIndex.Equals(1)
        ' SelectedIndex is converted implicitly to the enum, so the combo's item order must match
        ' the values of Units.Temperature.Unit.
        Dim TempUnits As Units.Temperature.Unit = cmbCalcSteppedTempUnit.SelectedIndex

        ' Stepped composition works at a fixed temperature taken from the low-temperature box.
        ' Fixed-enthalpy mode reuses that same box as the enthalpy value, sets 300 as a starting
        ' temperature and frees the temperature class.
        If radCalcTypeSteppedComp.Checked Then
            Dim Temperature As Double = Units.Temperature.ToInternal(CDbl(txtCalcSteppedTempLow.Text), TempUnits)
            MELBEMEX_API.SetTemperature(Temperature)
        ElseIf radCalcTypeFixedEnthalpy.Checked Then
            Dim Temperature As Double = 300
            MELBEMEX_API.SetTemperature(Temperature)
            MELBEMEX_API.SetTemperatureClass(TemperatureClass.Free)
            Dim Enthalpy As Double = CDbl(txtCalcSteppedTempLow.Text)
            MELBEMEX_API.SetSystemEnthalpy(Enthalpy)
        End If

        Dim NumSteps As Integer = CInt(numCalcSteppedNumSteps.Value)

        ' Only controls named COMP_VALUE are read, and each one's Tag gives the array index. CDbl
        ' throws on a blank or non-numeric box, which ends the method before any group is created.
        For Each cntrl As Control In tabCalcSteppedComp1.Controls
            If cntrl.Name = COMP_VALUE Then
                CompData1(cntrl.Tag) = CDbl(CType(cntrl, TextBox).Text)
            End If
        Next

        For Each cntrl As Control In tabCalcSteppedComp2.Controls
            If cntrl.Name = COMP_VALUE Then
                CompData2(cntrl.Tag) = CDbl(CType(cntrl, TextBox).Text)
            End If
        Next

        ' Create composition groups. Comp1 and Comp2 are the start and end compositions

        Dim CompGroup1 As Integer = MELBEMEX_API.CreateCompositionGroup(txtCalcSteppedComp1Name.Text)
        Dim CompGroup2 As Integer = MELBEMEX_API.CreateCompositionGroup(txtCalcSteppedComp2Name.Text)

        NumComps = _complist.InitNumber

        ' Runs to InitNumber, not Count, so only that many components get group values and step
        ' sizes. Example: start 0.2, end 0.8 and 3 steps give a step of 0.2, so the worker visits
        ' 0.2, 0.4, 0.6 and 0.8.
        For i As Integer = 1 To NumComps
            ' Set the value of each component in the composition groups
            MELBEMEX_API.SetGroupComposition(CompGroup1, i, CompData1(i))
            MELBEMEX_API.SetGroupComposition(CompGroup2, i, CompData2(i))
            ' Calculate the size of the step for each component
            CompStep(i) = (CompData2(i) - CompData1(i)) / NumSteps
        Next

        ' Set the range and number of steps for the composition loop
        MELBEMEX_API.RangeComposition(CompGroup1, CompGroup2, 0.1)
        ' Uses NumSteps+1 because the worker evaluates both endpoints, steps 0 through NumSteps
        ' inclusive. The progress bar maximum below uses the same count.
        MELBEMEX_API.SetNumberOfGroupSteps(NumSteps + 1)

        ' The arrays go into the snapshot by reference, and the worker reads them after this
        ' method has returned.
        Dim SteppedCompData As New SteppedCompData
        With SteppedCompData
            .Comp1 = CompData1
            .Comp2 = CompData2
            .CompStep = CompStep
            .NumSteps = NumSteps
            .NumComps = _complist.InitNumber
            .CompInAmount = CompInAmount
        End With

        SteppedCalcProgress.Text = "Stepped Composition Calculation"
        SteppedCalcProgress.lblProgressText.Text = ""
        SteppedCalcProgress.CalcThread = SteppedCompThread
        ' The bar runs from 1 to NumSteps+1 to match ReportProgress(Step_Count + 1) in the worker,
        ' so the last step fills it exactly.
        SteppedCalcProgress.SteppedCalcProgress.Minimum = 1
        SteppedCalcProgress.SteppedCalcProgress.Maximum = NumSteps + 1
        SteppedCalcProgress.SteppedCalcProgress.Value = 1
        SteppedCalcProgress.Show()
        SteppedCalcProgress.BringToFront()

        SteppedCompThread.RunWorkerAsync(SteppedCompData)
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. For each step it sets every component's amount or mass to a
    ''' linear interpolation between the start and end values, computes equilibrium and stores plot
    ''' point Step_Count+1. Cancellation is checked only after a step is stored, so a cancel request
    ''' still lets the current equilibrium finish.
    ''' </summary>
    Private Sub SteppedCompThread_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles SteppedCompThread.DoWork

        Dim worker As System.ComponentModel.BackgroundWorker = sender
        Dim CalcData As SteppedCompData = e.Argument
        Dim Comp1() As Double
        Dim Comp2() As Double
        Dim DeltaComp() As Double
        Dim Step_Count As Integer
        Dim NumSteps As Integer
        Dim NumComps As Integer
        Dim CompInAmount As Boolean

        With CalcData
            Comp1 = .Comp1
            Comp2 = .Comp2
            DeltaComp = .CompStep
            NumSteps = .NumSteps
            NumComps = .NumComps
            CompInAmount = .CompInAmount
        End With

        Dim CompValue As Double

        Dim Comp_loop As Integer


        ' The inclusive loop gives NumSteps+1 points. Step_Count 0 is the start composition and
        ' Step_Count NumSteps is the end composition.
        For Step_Count = 0 To NumSteps
            ' Passes the 1-based step number, not a percentage; the ProgressChanged handler writes
            ' it straight into the bar value.
            worker.ReportProgress(Step_Count + 1)

            ' Reads InitNumber from the form's list rather than NumComps from the snapshot; both
            ' come from the same field.
            For Comp_loop = 1 To _complist.InitNumber
                CompValue = Comp1(Comp_loop) + Step_Count * DeltaComp(Comp_loop)
                If CompInAmount Then
                    MELBEMEX_API.SetComponentAmount(Comp_loop, CompValue)
                Else
                    MELBEMEX_API.SetComponentMass(Comp_loop, CompValue)
                End If
            Next
            MELBEMEX_API.ComputeEquilibrium()
            MELBEMEX_API.StorePlot(Step_Count + 1)

            ' Abort processes if necessary
            If worker.CancellationPending Then
                ' Setting e.Cancel makes e.Cancelled true in RunWorkerCompleted, which then calls
                ' StorePlot with -1.
                e.Cancel = True
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shared by the temperature and composition workers, and runs on the UI thread after DoWork
    ''' ends. A worker exception is reported first; otherwise TOTAL_ERRORS decides between listing
    ''' each library error and a clean message. Both flags are reset at the end so another
    ''' calculation can start.
    ''' </summary>
    Private Sub SteppedThread_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles SteppedTempThread.RunWorkerCompleted, SteppedCompThread.RunWorkerCompleted

        If e.Cancelled = True Then
            ' A cancelled run passes -1 to StorePlot instead of a step number.
            MELBEMEX_API.StorePlot(-1)

        End If

        If e.Error IsNot Nothing Then
            SteppedCalcProgress.lstMessages.Items.Add("Calculation stopped by an error: " & e.Error.Message)
        ElseIf MELBEMEX_API.DLLFuncs.TOTAL_ERRORS > 0 Then
            SteppedCalcProgress.lstMessages.Items.Add("Calculation completed with warnings and errors.")
            Dim Errors As String() = MELBEMEX_API.GetErrors()
            For i As Integer = 0 To Errors.Length - 1
                SteppedCalcProgress.lstMessages.Items.Add(Errors(i))
            Next
        Else
            SteppedCalcProgress.lstMessages.Items.Add("Calculation completed with no warnings or errors.")
        End If

        ' After any outcome the button is relabelled Load Result, and the window is given the
        ' library's plot file name.
        SteppedCalcProgress.butCancel.Text = "Load Result"
        SteppedCalcProgress.GPH_File = MELBEMEX_API.DLLFuncs.GetGphFileName

        Calculating = False
        MELBEMEX_API.CalculationInProgress = False
    End Sub
    ''' <summary>
    ''' The percentage here is the 1-based step number from ReportProgress, so it must stay within
    ''' the bar's 1 to NumSteps+1 range. For the composition worker, value 2 is reported after
    ''' StorePlot(1), so the plot file name is logged once, after the first point is stored.
    ''' </summary>
    Private Sub SteppedThread_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles SteppedTempThread.ProgressChanged, SteppedCompThread.ProgressChanged

        Dim Progress As Integer = e.ProgressPercentage
        SteppedCalcProgress.SteppedCalcProgress.Value = e.ProgressPercentage
        SteppedCalcProgress.lblProgressText.Text = "Calculation " & CType(Progress, String)
        If Progress = 2 Then
            SteppedCalcProgress.lstMessages.Items.Add("Plot file: " & MELBEMEX_API.DLLFuncs.GetGphFileName)
        End If

    End Sub

#End Region

#Region "Mapped Calculation"

    ''' <summary>
    ''' Prepares a mapped calculation. It reads two end compositions, converts them to the diagram's
    ''' basis and normalises them. It then sets up composition groups, the step count, the
    ''' temperature range and the pressure, draws the axes on a new IsoplethForm and starts
    ''' MappedCalcThread. The tab control stays disabled until the completion handler runs.
    ''' </summary>
    Private Sub DoMappedCalculation()

        Dim CompType1, CompType2 As CompType

        Dim Title As String = ""

        Dim ctrl As Control
        Dim Comp1(_complist.Count), Comp2(_complist.Count) As Double
        MELBEMEX_API.WriteToLog("New Isopleth Started", True)

        Dim use_mole_frac As Boolean

        ' The diagram type combo picks the basis of the fraction axis (index 0 mass, any other
        ' index amount). The units combo below picks how the entered values are read.
        Dim cboIndex As Integer = cmbCalcMappedDiagType.SelectedIndex
        If cboIndex.Equals(0) Then
            ' X and Y are mass fraction
            CompType1 = CompType.Mass
        Else ' cboIndex.Equals(1)
            ' X and Y are amount fraction
            CompType1 = CompType.Amount
        End If

        cboIndex = cmbCalcMappedCompUnits.SelectedIndex
        If cboIndex.Equals(0) Then
            ' Compositions input as Mass
            CompType2 = CompType.Mass
        Else ' cboIndex.Equals(1)
            ' Compositions input as Amount
            CompType2 = CompType.Amount
        End If

        For Each ctrl In tabCalcMappedComp1.Controls
            If ctrl.Name = COMP_VALUE Then
                Comp1(ctrl.Tag) = CDbl(CType(ctrl, TextBox).Text)
            End If
        Next

        For Each ctrl In tabCalcMappedComp2.Controls
            If ctrl.Name = COMP_VALUE Then
                Comp2(ctrl.Tag) = CDbl(CType(ctrl, TextBox).Text)
            End If
        Next

        ' When the axis basis differs from the input basis, each value is converted by setting it
        ' in the library and reading it back in the other basis, one component at a time. Matching
        ' bases skip the conversion.
        If CompType1 = CompType.Amount Then
            MELBEMEX_API.SetCompType(CompType.Amount)
            ' Complication to test - MPI stuff took one value to be mole fraction and one to be a mass fraction
            use_mole_frac = True
            Dim i As Integer
            Title = "Mole Fraction of " & txtCalcMappedComp2Name.Text
            If CompType2 = CompType.Mass Then
                ' Example: mass input on an amount axis sets mass 10 for component i, then stores
                ' ComponentAmount(i) in its place. Comp1 and then Comp2 pass through the same
                ' library component in turn.
                For i = 1 To _complist.InitNumber
                    MELBEMEX_API.SetComponentMass(i, Comp1(i))
                    Comp1(i) = MELBEMEX_API.ComponentAmount(i)
                    MELBEMEX_API.SetComponentMass(i, Comp2(i))
                    Comp2(i) = MELBEMEX_API.ComponentAmount(i)
                Next i
            End If

        ElseIf CompType1 = CompType.Mass Then
            MELBEMEX_API.SetCompType(CompType.Mass)
            use_mole_frac = False
            Title = "Mass Fraction of " & txtCalcMappedComp2Name.Text
            If CompType2 = CompType.Amount Then
                For loop_comp As Integer = 1 To _complist.InitNumber
                    MELBEMEX_API.SetComponentAmount(loop_comp, Comp1(loop_comp))
                    Comp1(loop_comp) = MELBEMEX_API.ComponentMass(loop_comp)
                    MELBEMEX_API.SetComponentAmount(loop_comp, Comp2(loop_comp))
                    Comp2(loop_comp) = MELBEMEX_API.ComponentMass(loop_comp)
                Next
            End If

        End If

        'noramlise components
        Dim Comp1Total, Comp2Total As Double
        ' Dividing each value by its group total makes each composition sum to 1; for example, 2
        ' and 6 become 0.25 and 0.75. A group whose total is zero gives NaN values.
        Comp1Total = 0
        Comp2Total = 0
        For loop_comp As Integer = 1 To _complist.InitNumber
            Comp1Total += Comp1(loop_comp)
            Comp2Total += Comp2(loop_comp)
        Next
        For loop_comp As Integer = 1 To _complist.InitNumber
            Comp1(loop_comp) = Comp1(loop_comp) / Comp1Total
            Comp2(loop_comp) = Comp2(loop_comp) / Comp2Total
        Next

        MELBEMEX_API.SetupCalculation(_complist, _phaselist, SubstanceList, Settings.SystemResize, True)

        Dim CompGroup1, CompGroup2 As Integer
        ' The group names here are fixed labels, while the stepped calculation uses the names
        ' typed by the user.
        CompGroup1 = MELBEMEX_API.CreateCompositionGroup("a")
        CompGroup2 = MELBEMEX_API.CreateCompositionGroup("b")
        Dim i2 As Integer
        For i2 = 1 To _complist.InitNumber
            MELBEMEX_API.SetGroupComposition(CompGroup1, i2, Comp1(i2))
            MELBEMEX_API.SetGroupComposition(CompGroup2, i2, Comp2(i2))
        Next
        MELBEMEX_API.RangeComposition(CompGroup1, CompGroup2, 0.1)

        ' Validate the number of steps
        Dim NumSteps As Integer
        ' Non-numeric text falls back to 50. The result is then clamped to the range 20 to 200 and
        ' written back to the box, so the box shows the value used; for example, 10 becomes 20 and
        ' 500 becomes 200.
        If IsNumeric(txtCalcMappedNumSteps.Text) Then
            NumSteps = txtCalcMappedNumSteps.Text
        Else
            NumSteps = 50
            txtCalcMappedNumSteps.Text = NumSteps.ToString
        End If
        If NumSteps < 20 Then
            NumSteps = 20
            txtCalcMappedNumSteps.Text = NumSteps.ToString
        ElseIf NumSteps > 200 Then
            NumSteps = 200
            txtCalcMappedNumSteps.Text = NumSteps.ToString
        End If

        MELBEMEX_API.SetNumberOfGroupSteps(NumSteps)
        ' AddPoint starts a new section when consecutive points are farther apart than this. With
        ' 50 steps it is 0.08 in the plot's 0 to 1 fractions.
        AddPointTolerance = 4 / NumSteps

        MELBEMEX_API.SetRefineNodes(chkCalcMappedRefineNodes.Checked)

        ' Temperature
        Dim TempUnits As Units.Temperature.Unit = cmbCalcMappedTempUnit.SelectedIndex
        ' TempLow and TempHigh stay in the user's units. They map AddPoint's y fraction onto the
        ' axis, while only the converted internal values go to the library.
        TempLow = CDbl(txtCalcMappedTempLow.Text)
        TempHigh = CDbl(txtCalcMappedTempHigh.Text)

        Dim TInternalLow As Double = Units.Temperature.ToInternal(TempLow, TempUnits)
        Dim TInternalHigh As Double = Units.Temperature.ToInternal(TempHigh, TempUnits)
        MELBEMEX_API.SetTemperatureRange(TInternalLow, TInternalHigh, 0.1)

        ' Pressure
        Dim PresUnits As Units.Pressure.Unit = cmbCalcMappedPressureUnit.SelectedIndex
        Dim PresValue As Double = CDbl(txtCalcMappedPressure.Text)
        Dim PresInternal As Double = Units.Pressure.ToInternal(PresValue, PresUnits)
        MELBEMEX_API.SetPressure(PresInternal)

        MELBEMEX_API.WriteToLog(String.Format(" Temperature Range  {0} to {1} K", TInternalLow, TInternalHigh), False)
        MELBEMEX_API.WriteToLog(String.Format(" Pressure  {0} Pa", PresInternal), False)

        ' Created before PlotIsoplethAxes is called, because that method draws on Isopleth.
        Isopleth = New IsoplethForm(Me, _complist, _phaselist, SubstanceList, Settings.SystemResize, Comp1, Comp2, use_mole_frac, TempLow, TempHigh, TempUnits, PresValue, PresUnits)
        Isopleth.MdiParent = ParentForm
        Isopleth.Text = "Isopleth - Calculating"
        Isopleth.Cursor = Cursors.AppStarting
        Me.Cursor = Cursors.WaitCursor

        TabControl.Enabled = False

        PlotIsoplethAxes(Comp1, Comp2, TempUnits, PresValue, PresUnits, Title)

        Isopleth.Show()
        Isopleth.Refresh()

        ' Reset before the worker starts, which polls this flag to stop early.
        StopCalculation = False

        ' The library error state is cleared here and again in the completion handler.
        MELBEMEX_API.DLLFuncs.INIT_ERROR()

        MappedCalcThread.RunWorkerAsync()

    End Sub
    ''' <summary>
    ''' Runs on the worker thread and drives the library's isopleth tracing. After setup it counts
    ''' the zero fraction lines. For each line number and each of six boundaries it requests a first
    ''' point, follows the line with NEWISONEXTPOINT, resolves sticks and pulls the traced points
    ''' out with NEWISOSPITOUT, passing each point to AddPoint. Once all lines are done it switches
    ''' to seed mode and finishes by emitting vertical and horizontal sticks.
    ''' </summary>
    Private Sub MappedCalcThread_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles MappedCalcThread.DoWork

        MELBEMEX_API.DLLFuncs.NEWISOSETUP_X_T()

        ' Passed to NEWISOSETUP, then set back to 0 before NEWISOEDGES and later given to every
        ' NEWISONEXTPOINT call.
        Dim NumLowerBoundaryVariables As Integer = 0
        MELBEMEX_API.DLLFuncs.NEWISOSETUP(NumLowerBoundaryVariables)
        NumLowerBoundaryVariables = 0
        Dim NumZeroFractionLines As Integer
        ' NumZeroFractionLines is the upper bound for BoundNumber in the outer loop and is shown
        ' in the window title.
        MELBEMEX_API.DLLFuncs.NEWISOEDGES(NumZeroFractionLines, NumLowerBoundaryVariables)
        ' Output the number of zero fraction lines
        MELBEMEX_API.WriteToLog(String.Format("Number of zero fraction lines found = {0}", NumZeroFractionLines), False)

        ' PASS ON TO MPI's ISOPLETH ALGORITHM
        Dim counter As Integer = 0 ' number of the line that was last plotted
        Dim point_from As Integer
        Dim TypeOfPoint As Integer = 1
        ' Starts True, so the outer loop first walks every pair of line number and boundary. It
        ' becomes False once BoundNumber passes NumZeroFractionLines.
        Dim found_initial_seed_point As Boolean = True ' Flag to control when to calc a new initial seed point position
        Dim BoundNumber As Integer = 1 ' index describing edge line to calculate
        Dim next_point_boundary As Integer = 1 ' Used to calculate the position of the initial seed point (next point)
        Dim LineTerminationType As Integer = 0
        Dim InfiniteStickAllowed As Boolean = True

        Dim initial_seed_point_boundary As Integer
        Dim mpi_status, NewBound As Integer
        Dim DotAssigned As Integer

        Dim NewIsoX As Single
        Dim NewIsoY As Single
        Dim PointReturned As Boolean
        Dim FoundInitialPoint As Boolean
        Dim FirstPoint As Boolean
        Dim LineNumber As Integer
        Dim NoSticks As Integer
        Dim NumSticks As Integer
        Dim StickIndex As Integer
        Dim StickCount As Integer
        Dim StartStick As Integer
        Dim StickSectionType As Integer
        Dim HorizontalJunction As Integer

        ' outer loop
        While True

            ' initialisation for each of the 6 boundaries
            If Not found_initial_seed_point Then
                ' In seed mode each pass starts at boundary 1, after the multiphase state is
                ' reinitialised.
                initial_seed_point_boundary = 1 'first boundary to try
                MELBEMEX_API.DLLFuncs.INITIALISE_MULTIPHASE()
                MELBEMEX_API.DLLFuncs.NEWNEWISOPART6(initial_seed_point_boundary, NewBound, BoundNumber, next_point_boundary)
                If StopCalculation Then Exit While

                ' NewBound 2 skips the stick output and goes on to a first-point request with
                ' TypeOfPoint 2. Any other value draws the sticks and ends the worker.
                If NewBound <> 2 Then
                    ' vertical sticks
                    StickIndex = 0
                    MELBEMEX_API.DLLFuncs.INITIALISE_MULTIPHASE()
                    MELBEMEX_API.DLLFuncs.NEWISOSTICKS2(StickIndex, StickCount)
                    ' Vertical stick points are passed with VerticalStick True, so AddPoint checks
                    ' only their x gap, and the first point returned opens a section.
                    If StickCount <> 0 Then
                        FoundInitialPoint = True
                        Isopleth.SetText(String.Format("Isopleth - Calculating Line {0} of {1}", BoundNumber, NumZeroFractionLines))
                        FirstPoint = True
                        Do
                            Application.DoEvents()
                            MELBEMEX_API.DLLFuncs.NEWISOSPITOUTSTICKS2(FoundInitialPoint, NewIsoX, NewIsoY, PointReturned, LineNumber, NoSticks, NumSticks)
                            If PointReturned Then
                                If FirstPoint Then
                                    AddPoint(NewIsoX, NewIsoY, AddPointCode.AddFirstPoint, True, True)
                                    FirstPoint = False
                                Else
                                    AddPoint(NewIsoX, NewIsoY, AddPointCode.GeneralPoint, True, True)
                                End If
                            End If
                        Loop While PointReturned
                    End If

                    ' horizontal sticks
                    StickIndex = 0
                    MELBEMEX_API.DLLFuncs.NEWISOSTICKS3(StickIndex, StickCount)
                    ' With no horizontal sticks the outer loop ends. Otherwise they are drawn with
                    ' VerticalStick False, so AddPoint checks the y gap, and the worker returns.
                    If StickCount = 0 Then Exit While
                    FoundInitialPoint = True
                    Isopleth.SetText(String.Format("Isopleth - Calculating Line {0} of {1}", BoundNumber, NumZeroFractionLines))
                    FirstPoint = True
                    Do
                        MELBEMEX_API.DLLFuncs.NEWISOSPITOUTSTICKS2(FoundInitialPoint, NewIsoX, NewIsoY, PointReturned, LineNumber, NoSticks, NumSticks)
                        If PointReturned Then
                            If FirstPoint Then
                                AddPoint(NewIsoX, NewIsoY, AddPointCode.AddFirstPoint, True, False)
                                FirstPoint = False
                            Else
                                AddPoint(NewIsoX, NewIsoY, AddPointCode.GeneralPoint, True, False)
                            End If
                        End If
                    Loop While PointReturned
                    Exit Sub
                End If

                TypeOfPoint = 2
            End If

            ' LineTerminationType carries over from the previous pass, so a type 5 result changes
            ' how the next line starts.
            If LineTerminationType <> 5 Then
                MELBEMEX_API.DLLFuncs.NEWISOFIRSTPOINT(BoundNumber, next_point_boundary, TypeOfPoint, mpi_status, NewIsoX, NewIsoY, DotAssigned)
            Else
                ' going around inner loop call; first need to restart point
                MELBEMEX_API.DLLFuncs.NEWISORESTARTPOINT(mpi_status, NewIsoX, NewIsoY)
            End If

            ' check status
            If mpi_status = 3 Then ' miscibility gap
                ' Every first-point request after the first one uses TypeOfPoint 2.
                TypeOfPoint = 2
            ElseIf mpi_status <> 4 Then ' status 4: phase no longer exists so give up this boundary

                ' point_from is 1 on a line's first NEWISONEXTPOINT call and becomes 2 after each
                ' call. It is set back to 1 on termination 1 or 4 and on a non-horizontal jump.
                point_from = 1

                ' line path determination loop
                While True

                    If StopCalculation Then Exit Sub

                    ' LineTerminationType chooses the next action. Types 2 and 5 trace sticks from
                    ' StartStick 4 and end the line after output; 3 asks for the next point at
                    ' once; 4 and a horizontal jump trace from StartStick 1; 6 abandons the line;
                    ' any other value with a non-horizontal jump retries from point_from 1.
                    MELBEMEX_API.DLLFuncs.NEWISONEXTPOINT(BoundNumber, next_point_boundary, point_from, LineTerminationType, NewIsoX, NewIsoY, NumLowerBoundaryVariables)

                    ' set status for calculating
                    point_from = 2
                    ' line following loop
                    If LineTerminationType = 2 Or LineTerminationType = 5 Then ' infinite verticle stick
                        StartStick = 4
                    ElseIf LineTerminationType = 3 Then ' zero fraction line
                        point_from = 2
                        StartStick = 1
                        Continue While
                    ElseIf LineTerminationType = 4 Then ' end of line
                        point_from = 1
                        StartStick = 1
                    Else

                        If LineTerminationType = 6 Then ' out of bounds
                            TypeOfPoint = 2
                            Exit While
                        End If

                        ' have a jump OR have hit other line 
                        ' Need to go back if jumped - but could hit line you have been to
                        MELBEMEX_API.DLLFuncs.GIVEJPOINT(HorizontalJunction)
                        If HorizontalJunction <> 1 Then ' not horizontal return to go back - but not if hit existing line
                            point_from = 1
                            Continue While
                        End If
                        ' horizontal jump
                        StartStick = 1
                    End If

                    ' stick finding loop
                    Do
                        If StopCalculation Then Exit Sub

                        ' Repeats until section type 3 comes back. Types 1 and 2 set StartStick to
                        ' 3 and 2 for the next call, and other values leave it unchanged.
                        MELBEMEX_API.DLLFuncs.NEWISOEXTRAPPOINTS(StartStick, StickSectionType, NewIsoX, NewIsoY)
                        If StickSectionType = 1 Then 'verticle one
                            StartStick = 3
                        ElseIf StickSectionType = 2 Then 'horizontal one 
                            StartStick = 2
                        End If
                    Loop While StickSectionType <> 3 ' 3: no more horizontal sticks to check

                    ' data stored in newisox and newisoy use loop to get data from file
                    FoundInitialPoint = True
                    Isopleth.SetText(String.Format("Isopleth - Calculating Line {0} of {1}", BoundNumber, NumZeroFractionLines))
                    Do
                        ' Pulls points until PointReturned is False. A LineNumber different from
                        ' the last plotted one opens a new section, and counter keeps its value
                        ' across lines and boundaries.
                        MELBEMEX_API.DLLFuncs.NEWISOSPITOUT(LineTerminationType, InfiniteStickAllowed, NewIsoX, NewIsoY, PointReturned, FoundInitialPoint, LineNumber, NoSticks, NumSticks)
                        If PointReturned Then

                            If counter <> LineNumber Then
                                AddPoint(NewIsoX, NewIsoY, AddPointCode.AddFirstPoint, False, True)
                                counter = LineNumber
                            Else
                                AddPoint(NewIsoX, NewIsoY, AddPointCode.GeneralPoint, False, True)
                            End If
                        End If
                    Loop While PointReturned
                    ' Only the first output call of the whole run may allow an infinite stick;
                    ' every later NEWISOSPITOUT call passes False.
                    InfiniteStickAllowed = False
                    ' Termination 1 resumes with point_from 1 and types 2 and 5 end this line; any
                    ' other type continues with the value already set.
                    If LineTerminationType = 1 Then
                        point_from = 1
                    ElseIf LineTerminationType = 2 Or LineTerminationType = 5 Then
                        Exit While
                    End If

                End While         ' end of line path determination loop

                TypeOfPoint = 2
            End If

            If StopCalculation Then Exit While

            If found_initial_seed_point Then
                next_point_boundary += 1
                If next_point_boundary > 6 Then 'go back to boundary 1 and see if next line
                    next_point_boundary = 1
                    BoundNumber += 1
                    If BoundNumber > NumZeroFractionLines Then
                        found_initial_seed_point = False
                    End If
                End If
            Else ' if you have found all the initial lines along a boundary edge - this code gives all you
                ' vertical lines inside the boundary
                BoundNumber += 1 ' next vertical line
                next_point_boundary = 1 ' first edge
            End If
        End While    ' end of outer loop

    End Sub
    ''' <summary>
    ''' Runs for finished, aborted and failed runs. A worker error, then StopCalculation, decides
    ''' which title and log line are written.
    ''' </summary>
    Private Sub MappedCalcThread_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles MappedCalcThread.RunWorkerCompleted

        ' The cursors, the tab control and both flags are restored for every outcome, before the
        ' title and log lines are chosen.
        Isopleth.CalculationFinished = True
        Isopleth.Cursor = Cursors.Default
        Me.Cursor = Cursors.Default

        TabControl.Enabled = True

        MELBEMEX_API.DLLFuncs.INIT_ERROR()
        If e.Error IsNot Nothing Then
            Isopleth.Text = "Isopleth - Stopped by an error"
            MELBEMEX_API.WriteToLog("Isopleth calculation stopped by an error: " & e.Error.Message, False)
            MELBEMEX_API.WriteToLog("", False)
        ElseIf StopCalculation Then
            Isopleth.Text = "Isopleth - Finished (aborted early by user)"
            MELBEMEX_API.WriteToLog("Isopleth calculation aborted by user", False)
            MELBEMEX_API.WriteToLog("", False)
        Else
            Isopleth.Text = "Isopleth - Finished"
            MELBEMEX_API.WriteToLog("Isopleth calculation finished successfully", False)
            MELBEMEX_API.WriteToLog("", False)
        End If

        Calculating = False
        MELBEMEX_API.CalculationInProgress = False
    End Sub
    ''' <summary>
    ''' Draws the fixed parts of the isopleth: a traceability mark, a 0 to 1 by 0 to 1 mapping, and
    ''' a text block at x 1.04 listing both compositions and the pressure. It then adds axes
    ''' spanning TempLow to TempHigh and the two composition names under the ends of the x axis.
    ''' </summary>
    Private Sub PlotIsoplethAxes(
                                ByVal Comp1() As Double,
                                ByVal Comp2() As Double,
                                ByVal temp_units As Units.Temperature.Unit,
                                ByVal Pres As Double,
                                ByVal pres_units As Units.Pressure.Unit,
                                ByVal XAnnotation As String)

        Dim VersionText As String
        If Version.Build = 0 Then
            VersionText = String.Format("{0}.{1:D2} (uncontrolled)", Version.Major, Version.Minor)
        Else
            VersionText = String.Format("{0}.{1:D2} (Build {2})", Version.Major, Version.Minor, Version.Build)
        End If

        Isopleth.AddTraceability()

        Isopleth.SetStandardAxisPSpace(True)
        Isopleth.Map(0, 0, 1, 1)

        ' The labels placed after this call lie outside the 0 to 1 square, at x 1.04 and at y
        ' below TempLow.
        Isopleth.ClipOff()

        ' Output component names and compositions and system pressure in system box

        Dim Tx As Double = 1.04
        ' Ty moves down from 0.99 by 0.025 per line and by 0.035 before headings. With 3
        ' components the first composition block ends at 0.99 - 0.035 - 0.025 - 3 × 0.025 = 0.855.
        Dim Ty As Double = 0.99

        Isopleth.Label("Compositions", Tx, Ty, 0.4)
        Ty = Ty - 0.035

        Dim i As Integer
        Isopleth.Label(txtCalcMappedComp1Name.Text, Tx, Ty, 0.35)
        Ty = Ty - 0.025

        For i = 1 To _complist.InitNumber
            Isopleth.Label(String.Format("{0:0.000000E+00}", Comp1(i)), Tx, Ty, 0.35)
            Ty = Ty - 0.025
        Next

        Ty = Ty - 0.025
        Isopleth.Label(txtCalcMappedComp2Name.Text, Tx, Ty, 0.35)
        Ty = Ty - 0.025

        For i = 1 To _complist.InitNumber
            Isopleth.Label(String.Format("{0:0.000000E+00}", Comp2(i)), Tx, Ty, 0.35)
            Ty = Ty - 0.025
        Next
        Ty = Ty - 0.035

        Isopleth.Label("Pressure / " & Units.Pressure.ShortName(pres_units), Tx, Ty, 0.4)
        Ty = Ty - 0.025
        Isopleth.Label(String.Format("{0:0.000000E+00}", Pres), Tx, Ty, 0.35)


        Dim TAxis As String = "Temperature / " & Units.Temperature.ShortName(temp_units)

        Isopleth.Axis(txtCalcMappedTitle.Text, XAnnotation, TAxis, 5, 0, 6, 0, 0, TempLow, 1, TempHigh, 1)

        ' Placed 8% of the temperature span below TempLow; for example, 500 to 1500 puts the names
        ' at 420. They sit at x 0 and x 1, the two ends of the composition axis.
        Ty = TempLow - 0.08 * (TempHigh - TempLow)
        Isopleth.Label("|I" & txtCalcMappedComp1Name.Text, 0, Ty, 0.6)
        Isopleth.Label("|I" & txtCalcMappedComp2Name.Text, 1, Ty, 0.6)

    End Sub
    ''' <summary>
    ''' GeneralPoint joins to the previous point, and AddPoint may turn it into NewSection, which
    ''' only moves the pen. SinglePoint positions at a point and joins to that same point.
    ''' </summary>
    Private Enum AddPointCode
        AddFirstPoint
        GeneralPoint
        NewSection
        SinglePoint
    End Enum
    Public Delegate Sub PositionDelegate(ByVal X As Double, ByVal Y As Double)
    Public Delegate Sub JoinDelegate(ByVal X As Double, ByVal Y As Double)
    ''' <summary>
    ''' Called from the worker thread. Each drawing call is made through Invoke, so it runs on the
    ''' Isopleth form's thread while the worker waits. x is used as given, and y is a 0 to 1
    ''' fraction mapped onto the temperature axis. The Static LastX and LastY keep the previous
    ''' point across all calls, lines and runs.
    ''' </summary>
    Private Sub AddPoint(ByVal x As Single,
                         ByVal y As Single,
                         ByVal Code As AddPointCode,
                         Optional ByVal CalculatingStick As Boolean = False,
                         Optional ByVal VerticalStick As Boolean = True)

        Static LastX As Single = 0
        Static LastY As Single = 0

        ' Temperature region range
        Dim Y_Internal As Single = CSng(TempLow) + y * (CSng(TempHigh) - CSng(TempLow))

        'if code is general point - does this combine nearby points (within a specified tolerance) into a graphical point?
        If Code = AddPointCode.GeneralPoint Then
            ' Sticks compare one coordinate only: the x gap for vertical sticks and the y gap for
            ' horizontal ones. Other lines use straight-line distance. Example: with tolerance
            ' 0.08, a move from (0.1, 0.2) to (0.16, 0.28) is 0.1 long, so a new section starts.
            If CalculatingStick Then
                If VerticalStick Then ' changed, filtering seemes dodgy
                    If Math.Abs(x - LastX) > AddPointTolerance Then
                        Code = AddPointCode.NewSection
                    End If
                Else
                    If Math.Abs(y - LastY) > AddPointTolerance Then
                        Code = AddPointCode.NewSection
                    End If
                End If
            Else
                If Math.Sqrt((x - LastX) ^ 2 + (y - LastY) ^ 2) > AddPointTolerance Then
                    Code = AddPointCode.NewSection
                End If
            End If
        End If

        Select Case Code
            Case AddPointCode.AddFirstPoint
                ' Y_Internal maps the fraction y onto the temperature axis. With TempLow 500,
                ' TempHigh 1500 and y = 0.25 it is 500 + 0.25 × 1000 = 750.
                Isopleth.Invoke(New PositionDelegate(AddressOf Isopleth.Position), x, Y_Internal)

            Case AddPointCode.GeneralPoint
                Isopleth.Invoke(New JoinDelegate(AddressOf Isopleth.Join), x, Y_Internal)
                Isopleth.Invoke(New MethodInvoker(AddressOf Isopleth.Refresh))

            Case AddPointCode.NewSection
                Isopleth.Invoke(New PositionDelegate(AddressOf Isopleth.Position), x, Y_Internal)

            Case AddPointCode.SinglePoint
                Isopleth.Invoke(New PositionDelegate(AddressOf Isopleth.Position), x, Y_Internal)
                Isopleth.Invoke(New JoinDelegate(AddressOf Isopleth.Join), x, Y_Internal)
                Isopleth.Invoke(New MethodInvoker(AddressOf Isopleth.Refresh))

        End Select
        ' Stored as raw fractions, before the temperature mapping, so the next tolerance check
        ' compares values of the same kind.
        LastX = x
        LastY = y

    End Sub
    Private Enum VolumeType
        None
        System
        Gas
    End Enum
#End Region

    ''' <summary>
    ''' Writes a batch macro into a temp folder next to a copy of the mpi_name file, runs the
    ''' command-line program on it and waits for it to exit. It then loads the resulting diagram.mta
    ''' into MainForm. The Finally block deletes the folder's files and the folder whether the run
    ''' succeeds or fails.
    ''' </summary>
    Private Sub RunMELBEMEX()
        Dim dirName As String = IO.Path.Combine(IO.Path.GetTempPath(), "melbemex\plot_files")

        IO.Directory.CreateDirectory(dirName)
        Using writer = New IO.StreamWriter(IO.Path.Combine(dirName, "start.mac"))

            IO.File.Copy(mpi_name, IO.Path.Combine(dirName, IO.Path.GetFileName(mpi_name)), True)
            ' Deleting diagram.mta first means the later load can only find this run's output.
            IO.File.Delete(IO.Path.Combine(dirName, "diagram.mta"))

            writer.WriteLine("[TER=NONE")
            writer.WriteLine("[HCPY=NONE")
            writer.WriteLine("[MODE=BATCH")
            writer.WriteLine("BINARY")
            writer.WriteLine("DEFINE DATA '" + IO.Path.GetFileName(mpi_name) + "' !")
            writer.WriteLine("STEP T 300 2000 10 !")
            writer.WriteLine("[METAFILE=diagram.mta")
            writer.WriteLine("COMPUTE DIAGRAM AUTO !")
            writer.WriteLine("RETURN")
            writer.WriteLine("EXIT")

            writer.Close()
        End Using

        melbemex_cmd.StartInfo.FileName = MelbemexCmdProcess.MelbemexCmdFilename()

        ' The relative argument resolves against WorkingDirectory, where start.mac was written.
        melbemex_cmd.StartInfo.Arguments = "start.mac"
        melbemex_cmd.StartInfo.WorkingDirectory = dirName
        melbemex_cmd.StartInfo.CreateNoWindow = True
        melbemex_cmd.StartInfo.UseShellExecute = False
        melbemex_cmd.StartInfo.RedirectStandardOutput = False
        melbemex_cmd.StartInfo.RedirectStandardError = False

        Try
            melbemex_cmd.Start()
            ' Blocks the calling thread until the program exits, so the metafile is complete
            ' before it is loaded.
            melbemex_cmd.WaitForExit()
            MainForm.LoadMetafile(IO.Path.Combine(dirName, "diagram.mta"), "")

        Catch ex As ComponentModel.Win32Exception
            ' For some win32 related reasons, the melbemex_cmd.exe could not be run. Most likely it could not be found.
            Const FILENOTFOUND = &H2 ' stops cast to int from reported as a possible error
            ' Native error 2 is the Win32 file-not-found code.
            If ex.NativeErrorCode = FILENOTFOUND Then
                Utils.MessageBoxError("Could not find melbemex_cmd.exe.")
            Else

                Utils.MessageBoxError("Error running melbemex_cmd.exe." & vbCrLf & ex.Message)
            End If
        Catch ex As Exception
            Utils.MessageBoxError(ex.Message & vbCrLf & ex.ToString)
            Utils.MessageBoxError("Error running melbemex_cmd.exe or loading metafile." & vbCrLf & ex.Message)
        Finally
            ' Directory.Delete without recursion needs an empty folder, so the files are removed
            ' first.
            For Each file As String In IO.Directory.GetFiles(dirName)
                IO.File.Delete(file)
            Next
            IO.Directory.Delete(dirName)
        End Try

    End Sub

End Class
