' Drives the multiphase calculation page: it fills the phase and substance list views, keeps the
' temperature, pressure and composition boxes valid and balanced as they are edited, and starts a
' stepped equilibrium run. Checking a component's balance radio disables that component's box, and
' editing any composition box rebalances its table around that component. The calculate button
' opens the data file, marks a calculation as in progress and dispatches on the selected tab. For
' the multiphase tab, DoSteppedCalculation pushes module, units, stages, pressure and volume
' settings through DLLFuncs and the shared setup routines before the chosen stepped mode runs. In
' stepped-temperature mode a BackgroundWorker computes each point in turn and stores a plot entry
' under a 1-based index that also drives the progress bar.
Imports System.ComponentModel

Partial Public NotInheritable Class MPIForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds both phase lists from _phaselist, splitting rows by status. Drawing and sorting are
    ''' held off on both lists until every row is in.
    ''' </summary>
    Private Sub UpdatePhaseLists()
        ' BeginUpdate here is paired with EndUpdate below. Together with the suspended sorters,
        ' this stops the list redrawing and re-sorting once per added row.
        lstPhasesNormal.BeginUpdate()
        lstPhasesAbsent.BeginUpdate()
        srtPhasesNormal.SuspendSort()
        srtPhasesAbsent.SuspendSort()
        lstPhasesNormal.Items.Clear()
        lstPhasesAbsent.Items.Clear()

        Dim Gaps As String
        For Each thisphase As Phase In _phaselist
            ' A gap count of zero is shown as an empty cell rather than "0".
            If thisphase.MiscGaps = 0 Then
                Gaps = ""
            Else
                Gaps = thisphase.MiscGaps.ToString
            End If
            ' Only Status.Absent goes to the absent list; every other status lands in the normal
            ' list.
            If thisphase.Status = Status.Absent Then
                ' The row's Tag holds the Phase object itself and its first column is the
                ' InitNumber. The trailing empty string fills the last column.
                AddListViewRow(lstPhasesAbsent, thisphase, thisphase.InitNumber.ToString, _
                               {thisphase.Name, Gaps, thisphase.ModelName, ""})
            Else
                AddListViewRow(lstPhasesNormal, thisphase, thisphase.InitNumber.ToString, _
                               {thisphase.Name, Gaps, thisphase.ModelName, ""})
            End If
        Next

        For Each col As ColumnHeader In lstPhasesNormal.Columns
            ' -2 is the ListView autosize value: it fits the column to its header text and
            ' stretches the last column to the remaining width.
            col.Width = -2
        Next
        For Each col As ColumnHeader In lstPhasesAbsent.Columns
            col.Width = -2
        Next
        ' Sorting is resumed before EndUpdate, so the lists redraw once, with their final order.
        srtPhasesNormal.ResumeSort()
        srtPhasesAbsent.ResumeSort()
        lstPhasesNormal.EndUpdate()
        lstPhasesAbsent.EndUpdate()
        'Update labels
        lblPhasesNormal.Text = "Normal Phases : " & lstPhasesNormal.Items.Count
        lblPhasesAbsent.Text = "Absent Phases : " & lstPhasesAbsent.Items.Count
    End Sub

    ''' <summary>
    ''' Same pattern as UpdatePhaseLists, but over SubstanceList and with no gaps column.
    ''' </summary>
    Private Sub UpdateSubstanceLists()
        lstSubstancesNormal.BeginUpdate()
        lstSubstancesAbsent.BeginUpdate()
        srtSubstancesNormal.SuspendSort()
        srtSubstancesAbsent.SuspendSort()
        lstSubstancesNormal.Items.Clear()
        lstSubstancesAbsent.Items.Clear()

        For Each thissubst As Substance In SubstanceList
            ' As with phases, any status other than Absent is listed as normal.
            If thissubst.Status = Status.Absent Then
                AddListViewRow(lstSubstancesAbsent, thissubst, thissubst.InitNumber.ToString, _
                               {thissubst.Name, ""})
            Else
                AddListViewRow(lstSubstancesNormal, thissubst, thissubst.InitNumber.ToString, _
                               {thissubst.Name, ""})
            End If
        Next


        For Each col As ColumnHeader In lstSubstancesNormal.Columns
            col.Width = -2
        Next

        For Each col As ColumnHeader In lstSubstancesAbsent.Columns
            col.Width = -2
        Next

        srtSubstancesNormal.ResumeSort()
        srtSubstancesAbsent.ResumeSort()
        lstSubstancesNormal.EndUpdate()
        lstSubstancesAbsent.EndUpdate()

        lblSubstancesNormal.Text = "Normal Substances : " & lstSubstancesNormal.Items.Count
        lblSubstancesAbsent.Text = "Absent Substances : " & lstSubstancesAbsent.Items.Count

    End Sub
#Region "Phases/Substances ListViewss"

    ''' <summary>
    ''' Adds one row: MainText fills the first column and SubItems fill the following columns in
    ''' order. Tag keeps the source object so the row can be mapped back to it.
    ''' </summary>
    Private Sub AddListViewRow(ByVal lst As System.Windows.Forms.ListView, ByVal Tag As Object, ByVal MainText As String, ByVal SubItems As String())
        Dim item As New ListViewItem(MainText)
        item.Tag = Tag
        item.SubItems.AddRange(SubItems)
        lst.Items.Add(item)

    End Sub
#End Region

    ''' <summary>
    ''' Marks the component whose balance radio was clicked as the computed one. The matching value
    ''' box, or the system size box, is disabled and all the others are enabled.
    ''' </summary>
    Private Sub BalanceButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Ctrl As Windows.Forms.Control
        ' The radio's Tag is the component index it balances. UpdateAllCompositions treats a tag
        ' of 0 as the system size.
        Dim SelectedTag As Integer = CInt(DirectCast(sender, RadioButton).Tag)
        ' Removes the clicked radio from the tab order.
        CType(sender, RadioButton).TabStop = False
        Dim table As Panel = CType(CType(sender, RadioButton).Parent, Panel)
        For Each Ctrl In table.Controls
            ' Both component value boxes and the system size box take part. A box is disabled only
            ' when its Tag equals the selected one.
            If Ctrl.Name = COMP_VALUE Or Ctrl.Name = SYS_SIZE_VALUE Then
                If CInt(Ctrl.Tag) = SelectedTag Then
                    CType(Ctrl, TextBox).Enabled = False
                Else
                    CType(Ctrl, TextBox).Enabled = True
                End If
            End If
        Next
    End Sub

#Region "Standard column sorting code:"
    'column sorting
#End Region

#Region "Calculate Page Code"
    ''' <summary>
    ''' Shared by both calculate buttons; the selected tab, not the button, decides which
    ''' calculation runs.
    ''' </summary>
    Private Sub CalculateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCalculateMultiphase.Click, butCalculateMapped.Click
        'Check that no other calculation is going on already
        If CalculationInProgress Then
            ' Refuses to start while CalculationInProgress is set. Nothing else is touched in that
            ' case.
            Utils.MessageBoxInfo("Cannot start this calculation as one is already in progress.")
            Exit Sub
        End If
        ' The data file is opened before the flags are set and before any DLL setup runs.
        OpenDataFile(mpi_name, mpr_name)
        ' Both flags are set before dispatching, so a second click is rejected while this
        ' calculation runs.
        Calculating = True
        CalculationInProgress = True
        'Decide what type of calculation to do
        If Me.TabControl.SelectedTab.Equals(tabMultiphaseCalc) Then
            DoSteppedCalculation()
        ElseIf Me.TabControl.SelectedTab.Equals(tabMappedCalc) Then
            DoMappedCalculation()
        End If
    End Sub


#Region "Equilibrium Module"


    ''' <summary>
    ''' One handler for all four calculation-type radios. It reads the current checked state rather
    ''' than the sender, so an unchecking event leaves the same layout as the checking one.
    ''' </summary>
    Private Sub radCalcTypeAny_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCalcTypeSteppedComp.CheckedChanged, radCalcTypeSteppedTemp.CheckedChanged, radCalcTypeSingle.CheckedChanged, radCalcTypeFixedEnthalpy.CheckedChanged
        ' Single-point mode: one temperature, no end composition, and no high, step or step-count
        ' fields.
        If Me.radCalcTypeSingle.Checked Then
            grpMultiphaseEndComp.Enabled = False
            lblCalcSteppedTempLow.Text = "Temperature"
            txtCalcSteppedComp1Name.Enabled = False
            lblCalcSteppedTempHigh.Hide()
            txtCalcSteppedTempHigh.Hide()
            lblCalcSteppedTempStep.Hide()
            txtCalcSteppedTempStep.Hide()
            numCalcSteppedNumSteps.Hide()
            lblCalcSteppedStep.Hide()
            cmbCalcSteppedTempUnit.Show()
            lblEnthalpyUnit.Hide()

            ' The enthalpy label goes back to column 3 and the unit combo back to row 0 with one
            ' row, undoing what fixed-enthalpy mode moved.
            tblMultiphaseConditions.SetColumn(lblEnthalpyUnit, 3)
            tblMultiphaseConditions.SetRowSpan(cmbCalcSteppedTempUnit, 1)
            tblMultiphaseConditions.SetRow(cmbCalcSteppedTempUnit, 0)

        ElseIf radCalcTypeSteppedTemp.Checked Then
            ' Stepped-temperature mode shows the low, high and step boxes together with the step
            ' count.
            grpMultiphaseEndComp.Enabled = False
            lblCalcSteppedTempLow.Text = "Temperature low"
            txtCalcSteppedComp1Name.Enabled = False
            lblCalcSteppedTempHigh.Show()
            txtCalcSteppedTempHigh.Show()
            lblCalcSteppedTempStep.Show()
            txtCalcSteppedTempStep.Show()
            numCalcSteppedNumSteps.Show()
            lblCalcSteppedStep.Show()
            cmbCalcSteppedTempUnit.Show()
            lblEnthalpyUnit.Hide()

            tblMultiphaseConditions.SetColumn(lblEnthalpyUnit, 3)
            ' The unit combo spans two rows so that it sits beside both the low and high
            ' temperature boxes.
            tblMultiphaseConditions.SetRowSpan(cmbCalcSteppedTempUnit, 2)
            tblMultiphaseConditions.SetRow(cmbCalcSteppedTempUnit, 0)

        ElseIf Me.radCalcTypeSteppedComp.Checked Then
            ' Stepped-composition mode enables the end composition and the step count but shows
            ' only one temperature.
            grpMultiphaseEndComp.Enabled = True
            lblCalcSteppedTempLow.Text = "Temperature"
            txtCalcSteppedComp1Name.Enabled = True
            lblCalcSteppedTempHigh.Hide()
            txtCalcSteppedTempHigh.Hide()
            lblCalcSteppedTempStep.Hide()
            txtCalcSteppedTempStep.Hide()
            numCalcSteppedNumSteps.Show()
            lblCalcSteppedStep.Show()
            cmbCalcSteppedTempUnit.Show()
            lblEnthalpyUnit.Hide()

            tblMultiphaseConditions.SetColumn(lblEnthalpyUnit, 3)
            tblMultiphaseConditions.SetRowSpan(cmbCalcSteppedTempUnit, 1)
            tblMultiphaseConditions.SetRow(cmbCalcSteppedTempUnit, 0)

        ElseIf Me.radCalcTypeFixedEnthalpy.Checked Then
            ' Fixed-enthalpy mode reuses the low temperature box for an enthalpy value, so the
            ' temperature unit combo is hidden.
            grpMultiphaseEndComp.Enabled = True
            lblCalcSteppedTempLow.Text = "Enthalpy"
            txtCalcSteppedComp1Name.Enabled = True
            lblCalcSteppedTempHigh.Hide()
            txtCalcSteppedTempHigh.Hide()
            lblCalcSteppedTempStep.Hide()
            txtCalcSteppedTempStep.Hide()
            numCalcSteppedNumSteps.Show()
            lblCalcSteppedStep.Show()
            cmbCalcSteppedTempUnit.Hide()
            lblEnthalpyUnit.Show()

            tblMultiphaseConditions.SetRowSpan(cmbCalcSteppedTempUnit, 1)
            tblMultiphaseConditions.SetRow(cmbCalcSteppedTempUnit, 1)
            ' The enthalpy unit label moves to column 2, taking the place of the hidden
            ' temperature unit combo.
            tblMultiphaseConditions.SetColumn(lblEnthalpyUnit, 2)

        End If
    End Sub
#End Region
#End Region

#Region "Common Controls Code"

#Region "Validating Input In Text Boxes"
    ''' <summary>
    ''' Picks the unit from the combo that belongs to the box being validated, then validates
    ''' against that unit's default and minimum.
    ''' </summary>
    Private Sub TemperatureTextBox_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim txt As TextBox = CType(sender, TextBox)
        Dim unitName As String
        ' In fixed-enthalpy mode the low box holds an enthalpy, which has no minimum.
        Dim CheckMin As Boolean = Not (txt.Equals(txtCalcSteppedTempLow) And radCalcTypeFixedEnthalpy.Checked)
        ' The stepped low and high boxes follow the stepped unit combo; the mapped boxes follow
        ' the mapped one.
        If txt.Equals(txtCalcSteppedTempLow) Or txt.Equals(txtCalcSteppedTempHigh) Then
            unitName = cmbCalcSteppedTempUnit.SelectedItem.ToString
        ElseIf txt.Equals(txtCalcMappedTempLow) Or txt.Equals(txtCalcMappedTempHigh) Then
            unitName = cmbCalcMappedTempUnit.SelectedItem.ToString
        Else
            ' A single space matches none of the unit names below, so a box from any other source
            ' is left unvalidated.
            unitName = " "
        End If
        Select Case unitName
            ' Kelvin: a non-numeric entry becomes 300, and when CheckMin holds, values below 0.01
            ' are raised to 0.01.
            Case Units.Temperature.ShortName(Units.Temperature.Unit.Kelvin)
                'Min K 
                ValidateTextBoxAsNumeric(txt, 300, CheckMin, 0.01)
            ' Celsius: the default is 25 and the floor is -273.14.
            Case Units.Temperature.ShortName(Units.Temperature.Unit.Celsius)
                'min K = -273.14 C 
                ValidateTextBoxAsNumeric(txt, 25, CheckMin, -273.14)
            ' Fahrenheit: the default is 80 and the floor is -459.66.
            Case Units.Temperature.ShortName(Units.Temperature.Unit.Fahrenheit)
                'min K = 9/5*-273.14 + 32 = -459.67
                ValidateTextBoxAsNumeric(txt, 80, CheckMin, -459.66)
            ' Rankine: the default is 535 and the floor is 0.01.
            Case Units.Temperature.ShortName(Units.Temperature.Unit.Rankine)
                'min K = 5/9*-459.67 = 
                ValidateTextBoxAsNumeric(txt, 535, CheckMin, 0.01)
        End Select
    End Sub
    ''' <summary>
    ''' Non-numeric text becomes 101325, and values below 0.001 are raised to 0.001.
    ''' </summary>
    Private Sub PressureTextBox_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim txt As TextBox = CType(sender, TextBox)
        ValidateTextBoxAsNumeric(txt, 101325, True, 0.001)

    End Sub

    ''' <summary>
    ''' Composition boxes default to 1 and use the default minimum of 0, so negative entries become
    ''' 0.
    ''' </summary>
    Private Sub Composition_Validating(sender As Object, e As CancelEventArgs)
        ValidateTextBoxAsNumeric(CType(sender, TextBox), 1, True)
        Dim tblCurComposition As TableLayoutPanel = CType(CType(sender, TextBox).Parent, TableLayoutPanel)
        ' Rebalancing runs after validation, so it always sees numeric text in the edited box.
        UpdateAllCompositions(tblCurComposition)
    End Sub

    ''' <summary>
    ''' Normalises a box's text in place and returns False whenever it had to replace the value. For
    ''' example, "abc" with default 300 becomes "300"; "-5" with minimum 0.01 becomes "0.01"; "1.50"
    ''' becomes "1.5" and returns True.
    ''' </summary>
    Private Function ValidateTextBoxAsNumeric(ByVal txt As TextBox, _
                                              ByVal DefaultValue As Double, _
                                              Optional ByVal CheckMinValue As Boolean = False, _
                                              Optional ByVal MinValue As Double = 0, _
                                              Optional ByVal CheckMaxValue As Boolean = False, _
                                              Optional ByVal MaxValue As Double = 0) As Boolean

        ' IsNumeric accepts text that CDbl can convert, so the CDbl below does not fail on it.
        If Not IsNumeric(txt.Text) Then
            txt.Text = String.Format("{0:G}", DefaultValue)
            Return False
        Else
            Dim tmpDbl As Double = CDbl(txt.Text)
            ' The minimum is tested first; the maximum is checked only when the minimum passes or
            ' is not requested.
            If CheckMinValue AndAlso tmpDbl < MinValue Then
                txt.Text = String.Format("{0:G}", MinValue)
                Return False
            ElseIf CheckMaxValue AndAlso tmpDbl > MaxValue Then
                txt.Text = String.Format("{0:G}", MaxValue)
                Return False
            Else
                ' Valid values are still rewritten in the general "G" format, which drops trailing
                ' zeros.
                txt.Text = String.Format("{0:G}", tmpDbl)
                Return True
            End If
        End If
    End Function

#End Region


#Region " Generic Substance Table Code"
    ''' <summary>
    ''' If the temperature is updated we update the temperature step
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SteppedTemp_Temp_ValueChanged(sender As Object, e As EventArgs)
        UpdateTemperatureStep()
    End Sub
    ''' <summary>
    ''' Updates the temperature step
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateTemperatureStep()
        ' The step is the range divided by the step count. For example, 300 to 1300 with 10 steps
        ' gives 100. The Double result is converted to the box text implicitly.
        txtCalcSteppedTempStep.Text =
            (CDbl(txtCalcSteppedTempHigh.Text) - CDbl(txtCalcSteppedTempLow.Text)) _
            / Convert.ToDouble(numCalcSteppedNumSteps.Value)
    End Sub
    ''' <summary>
    ''' Make sure the values add up, when a component is edited it just stops being what is counted when
    ''' updating. Makes sure all the compositions are consistent. It either assumes that I just change the
    ''' current composition or that I change a balance composition
    ''' </summary>
    ''' <param name="table">Table that contains all the compositions</param>
    ''' <remarks></remarks>
    Private Sub UpdateAllCompositions(ByVal table As TableLayoutPanel)
        'Get the composition to update
        'and decide on if we are to balance the composition or not
        Dim BalanceComp As Integer
        ' Stays True unless a checked balance radio is found, which sends the method to the error
        ' branch.
        Dim noBalance As Boolean = True 'if set to False then we find the number to balance with

        'Find the composition to balance with
        For Each Ctrl As Control In table.Controls
            ' Only the first checked balance radio in control order is used.
            If Ctrl.Name = COMP_BALANCE _
                AndAlso DirectCast(Ctrl, RadioButton).Checked Then
                BalanceComp = CInt(Ctrl.Tag)
                noBalance = False
                Exit For
            End If
        Next
        'No set composition to balance value
        If noBalance Then
            'No value selected for balancing
            'inform the user and exit
            Utils.MessageBoxError("No component set to balance.")
            Exit Sub
        Else
            ' Balancing on tag 0 means the system size is derived: it becomes the sum of every
            ' component value. For example, 2, 3 and 5 give 10.
            If BalanceComp = 0 Then
                ' Defining the system size so need to check what fresh total is
                Dim Total As Double = 0
                Dim CompValue As Double
                For Each Ctrl As Control In table.Controls
                    If Ctrl.Name = COMP_VALUE Then
                        CompValue = CDbl(CType(Ctrl, TextBox).Text)
                        Total = Total + CompValue
                    End If
                Next
                For Each Ctrl As Control In table.Controls
                    If Ctrl.Name = SYS_SIZE_VALUE Then
                        CType(Ctrl, TextBox).Text = String.Format("{0:G}", Total)
                    End If
                Next
            Else
                ' Need to check if composition to balance is greater than system size
                Dim TotalSpecified As Double = 0
                Dim TotalSysSize As Double
                ' One pass reads the system size and adds up every component except the balancing
                ' one.
                For Each Ctrl As Control In table.Controls
                    If Ctrl.Name = SYS_SIZE_VALUE Then
                        TotalSysSize = CDbl(CType(Ctrl, TextBox).Text)
                    ElseIf Ctrl.Name = COMP_VALUE AndAlso CInt(Ctrl.Tag) <> BalanceComp Then
                        TotalSpecified = TotalSpecified + CDbl(CType(Ctrl, TextBox).Text)
                    End If
                Next
                ' If the other components already reach the system size, the balance component is
                ' set to 0 and the size is raised to their sum. For example, size 10 with others 7
                ' and 4 gives balance 0 and size 11; others exactly 10 gives balance 0 and size
                ' 10.
                If TotalSpecified >= TotalSysSize Then
                    ' Balancing quantity of component will exceed then size of the system
                    ' hence set balance value to zero and expand the system
                    For Each Ctrl As Control In table.Controls
                        If Ctrl.Name = COMP_VALUE Then
                            If CInt(Ctrl.Tag) = BalanceComp Then
                                CType(Ctrl, TextBox).Text = String.Format("{0:G}", 0)
                            End If
                        ElseIf Ctrl.Name = SYS_SIZE_VALUE Then
                            CType(Ctrl, TextBox).Text = String.Format("{0:G}", TotalSpecified)
                        End If
                    Next Ctrl
                Else
                    For Each Ctrl As Control In table.Controls
                        If Ctrl.Name = COMP_VALUE AndAlso CInt(Ctrl.Tag) = BalanceComp Then
                            ' Otherwise the balance component takes what is left. For example,
                            ' size 10 with others 3 and 5 gives 2.
                            CType(Ctrl, TextBox).Text = String.Format("{0:G}", (TotalSysSize - TotalSpecified))
                        End If
                    Next Ctrl
                End If
            End If
        End If
    End Sub
#End Region

#End Region

#Region " Stepped Temp Equilibrium Module"
    ''' <summary>
    ''' Configures the DLL for a multiphase run in a fixed order: module, then setup, output file
    ''' root, print level, stages, initial point, composition type, temperature units and pressure.
    ''' The stepped routine chosen by the calculation-type radios follows.
    ''' </summary>
    Private Sub DoSteppedCalculation()
        Dim res As Integer
        Dim p As Double
        Dim tmp As Double
        Dim PressureUnit As Units.Pressure.Unit

        'Set the MELBEMEX module to calculate multiphase equilibrium ( module 3)
        res = 3
        DLLFuncs.MT_SET_MODULE(res)

        'Check if we want a resized system
        res = -1
        ' Stays -1 when the resize box is not numeric; CInt rounds any fractional entry.
        If IsNumeric(txtCalcSteppedSystemResize.Text) Then
            res = CInt(txtCalcSteppedSystemResize.Text)
        End If

        'Set up the calculation ready for equilibrium calculations to be done
        SetupCalculation(_complist, _phaselist, SubstanceList, res, True)

        'Set up the file name for 
        DLLFuncs.SET_GPH_FILE_ROOT(FileName, FileName.Length)

        'Set print level to minimum
        res = -3
        ' The -3 is passed through SetPrintLevel.
        SetPrintLevel(res)

        'Set the number of stages
        res = cmbCalcSteppedStages.SelectedIndex + 1
        ' Combo indexes are 0-based, so the first entry requests 1 stage; the initial-point option
        ' below is offset the same way.
        SetStagesRequired(res)

        'Automatic initial point
        res = cmbCalcSteppedInitPoint.SelectedIndex + 1
        SetInitPointOption(res)

        'Units
        res = cmbCalcSteppedCompUnits.SelectedIndex
        ' Index 1 selects amounts; any other index, including -1 with nothing selected, selects
        ' masses.
        If res.Equals(1) Then
            SetCompType(CompType.Amount)
        Else
            SetCompType(CompType.Mass)
        End If

        ' Matches on the unit's short name; a name that matches no case sends no unit call.
        Select Case cmbCalcSteppedTempUnit.SelectedItem.ToString
            Case Units.Temperature.ShortName(Units.Temperature.Unit.Kelvin)
                DLLFuncs.SET_GPH_UNITS(2, 1)
            Case Units.Temperature.ShortName(Units.Temperature.Unit.Celsius)
                'min K = -273.14 C
                DLLFuncs.SET_GPH_UNITS(2, 2)
            Case Units.Temperature.ShortName(Units.Temperature.Unit.Rankine)
                'min K = 5/9*-459.67 =
                DLLFuncs.SET_GPH_UNITS(2, 3)
            Case Units.Temperature.ShortName(Units.Temperature.Unit.Fahrenheit)
                'min K = 9/5*-273.14 + 32 = -459.67
                DLLFuncs.SET_GPH_UNITS(2, 4)
        End Select

        'Set the pressure unit and pressure
        PressureUnit = CType(cmbCalcSteppedPressureUnit.SelectedIndex, Units.Pressure.Unit)
        ' The combo index is cast straight to the pressure unit enum, so the combo entries must
        ' keep the enum's order.
        p = Units.Pressure.ToInternal(CDbl(txtCalcSteppedPressure.Text), PressureUnit)
        SetPressure(p)

        'Are we doing a fixed volume calculation?
        If radCalcSteppedVolume.Checked Then
            tmp = CDbl(txtCalcSteppedVolume.Text)
            ' VolumeCalc decides whether the fixed volume applies to the gas or to the whole
            ' system; the system case also calls SetPressureClass(-1).
            If VolumeCalc = VolumeType.Gas Then
                SetGasVolume(tmp)
            ElseIf VolumeCalc = VolumeType.System Then
                SetSystemVolume(tmp)
                SetPressureClass(-1)
            End If
        End If

        ' Clears messages left from an earlier run and relabels the progress form's button for
        ' this run.
        SteppedCalcProgress.lstMessages.Items.Clear()
        SteppedCalcProgress.butCancel.Text = "Stop Calculation"
        ' Under Mono a hidden MDI child shown again stays under the other windows; parenting it
        ' again puts it on top. A shown one is not parented again: Mono fails on that.
        If Not SteppedCalcProgress.Visible Then
            SteppedCalcProgress.MdiParent = Nothing
            SteppedCalcProgress.MdiParent = My.Forms.MainForm
        End If

        ' Fixed-enthalpy runs use the same routine as stepped-composition runs.
        If radCalcTypeSteppedTemp.Checked Then
            DoSteppedTempCalculation()
        ElseIf radCalcTypeSteppedComp.Checked Or radCalcTypeFixedEnthalpy.Checked Then
            DoSteppedCompCalculation()
        End If


    End Sub

    ''' <summary>
    ''' Sends the composition and temperature range to the DLL, then starts SteppedTempThread with
    ''' the range and point count.
    ''' </summary>
    Private Sub DoSteppedTempCalculation()

        'Get the information from the form fields first
        Dim comptype As Integer = cmbCalcSteppedCompUnits.SelectedIndex
        ' Index 1 of the units combo means amounts, matching the choice made in
        ' DoSteppedCalculation; comptype is then reused as the component index.
        Dim IsComponentConstant As Boolean = comptype.Equals(1)
        Dim TempUnit As Units.Temperature.Unit = CType(cmbCalcSteppedTempUnit.SelectedIndex, Units.Temperature.Unit)
        Dim PressureUnit As Units.Pressure.Unit = CType(cmbCalcSteppedPressureUnit.SelectedIndex, Units.Pressure.Unit)
        Dim MinTemp As Double = Units.Temperature.ToInternal(CDbl( _
            txtCalcSteppedTempLow.Text), TempUnit)
        Dim MaxTemp As Double = Units.Temperature.ToInternal(CDbl( _
            txtCalcSteppedTempHigh.Text), TempUnit)
        ' The range is converted to internal units before dividing, so the step is also in
        ' internal units.
        Dim TempStep As Double = (MaxTemp - MinTemp) / Convert.ToDouble(numCalcSteppedNumSteps.Value)

        'Add the compositions to the step equilibrium request
        For Each Ctrl As Windows.Forms.Control In tabCalcSteppedComp1.Controls
            ' Each component box sends its value under the component index held in its Tag.
            If Ctrl.Name = COMP_VALUE Then
                If IsComponentConstant Then
                    comptype = CInt(Ctrl.Tag)
                    Dim CompAmount As Double = CDbl(DirectCast(Ctrl, TextBox).Text)
                    SetComponentAmount(comptype, CompAmount)
                Else
                    comptype = CInt(Ctrl.Tag)
                    Dim CompMass As Double = CDbl(DirectCast(Ctrl, TextBox).Text)
                    SetComponentMass(comptype, CompMass)
                End If
            End If
        Next

        'Setup the temperature step
        DLLFuncs.STEP_TEMPERATURE(MinTemp, MaxTemp, TempStep)

        'Do the calculations
        ' Equal low and high temperatures give a zero step and a single point.
        Dim nsteps As Integer = If(TempStep = 0, 0, CInt((MaxTemp - MinTemp) / TempStep + 1.0E-7))

        ' The worker receives only this snapshot, so it reads no form controls while it runs.
        Dim TempData As New SteppedTempData()
        TempData.TempMin = MinTemp
        TempData.TempMax = MaxTemp
        TempData.TempStep = TempStep
        TempData.NumSteps = nsteps

        SteppedCalcProgress.Text = "Stepped Temperature Calculation"
        SteppedCalcProgress.lblProgressText.Text = ""
        ' The progress form is handed the same worker that is started below.
        SteppedCalcProgress.CalcThread = SteppedTempThread
        SteppedCalcProgress.SteppedCalcProgress.Minimum = 1
        ' The bar runs from 1 to nsteps + 1, matching the 1-based values the worker reports. For
        ' example, 300 to 1300 K in 10 steps gives nsteps 10 and 11 points.
        SteppedCalcProgress.SteppedCalcProgress.Maximum = nsteps + 1
        SteppedCalcProgress.SteppedCalcProgress.Value = 1
        SteppedCalcProgress.Show()
        SteppedCalcProgress.BringToFront()

        ' RunWorkerAsync returns at once; the points are computed on the worker thread.
        SteppedTempThread.RunWorkerAsync(TempData)

    End Sub

    ''' <summary>
    ''' Computes points 0 to NumSteps inclusive, so the count is NumSteps + 1.
    ''' </summary>
    Private Sub SteppedTempThread_DoWork(ByVal sender As System.Object,
    ByVal e As System.ComponentModel.DoWorkEventArgs) Handles SteppedTempThread.DoWork
        Dim bw As BackgroundWorker
        bw = CType(sender, BackgroundWorker)
        Dim args As SteppedTempData = CType(e.Argument, SteppedTempData)
        Dim Temp As Double
        Dim MinTemp As Double = args.TempMin
        Dim MaxTemp As Double = args.TempMax
        Dim StepTemp As Double = args.TempStep
        Dim isteps As Integer
        For isteps = 0 To args.NumSteps
            bw.ReportProgress(isteps + 1)
            ' Each temperature is derived from the point index instead of being accumulated. For
            ' example, point 3 from 300 with step 100 is 600.
            Temp = MinTemp + isteps * StepTemp
            SetTemperature(Temp)
            ComputeEquilibrium()
            ' Plot entries are stored under the same 1-based index that was reported as progress.
            StorePlot(isteps + 1)
            ' Cancellation is checked only after a point is stored, so a stop request ends the run
            ' between points and never inside one.
            If bw.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
        Next
    End Sub

#End Region

End Class
