Option Strict On
Option Explicit On 

''' <summary>
''' Window for an isopleth diagram. It keeps the compositions, temperature range and pressure it was
''' built from so that a click can rerun the equilibrium at that point.
''' </summary>
Public Class IsoplethForm
    Inherits GraphicsForm

    Private mpi_form As MPIForm
    Private calculation_finished As Boolean
    Private comp_unit_moles As Boolean 'TRUE if units are moles
    Private mpi_file As String
    Private comps As ComponentCollection
    Private phases As PhaseCollection
    Private substances As SubstanceCollection
    Private sys_resize As Integer
    Private comp_1(), comp_2() As Double
    Private temp_low, temp_high, pressure_value As Double
    Private temp_units As Units.Temperature.Unit, press_units As Units.Pressure.Unit

    'for labelling isoplethdiagrams
    Private LabelDialog As New IsoplethLabelDialog
    Public Sub New()
        MyBase.New("none")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call
    End Sub

    Public Sub New(ByVal MPIForm As MPIForm, ByVal CompList As ComponentCollection, _
           ByVal PhaseList As PhaseCollection, ByVal SubstanceList As SubstanceCollection, _
           ByVal SystemResize As Integer, _
           ByVal Comp1() As Double, ByVal Comp2() As Double, _
           ByVal CompInMoles As Boolean, _
           ByVal TempLow As Double, ByVal TempHigh As Double, ByVal TempUnit As Units.Temperature.Unit, _
           ByVal Pressure As Double, ByVal PressureUnit As Units.Pressure.Unit)
        'this form has no visible component with the name "none" until we assign
        'one.
        'save assessment variables for future calculations

        MyBase.New("none")
        'Load objects
        mpi_form = MPIForm
        comps = CompList
        phases = PhaseList
        substances = SubstanceList
        sys_resize = SystemResize

        'save the conditions 
        comp_1 = Comp1
        comp_2 = Comp2
        comp_unit_moles = CompInMoles
        temp_low = TempLow
        temp_high = TempHigh
        temp_units = TempUnit
        pressure_value = Pressure
        press_units = PressureUnit

        ' IsoplethFormClick handles clicks on the graphics area instead. It passes a click on to
        ' GraphicsAreaMouseClick only while the magnifier is visible.
        RemoveGraphicsAreaMouseClickHandler()

        FileName = AddSuffixToPath(MPIForm.FileName, "_isopleth.mta")
        FileUnsaved = True
    End Sub


    ''' <summary>
    ''' Gates both labelling and what closing the window does.
    ''' </summary>
    Public Property CalculationFinished() As Boolean
        Get
            CalculationFinished = calculation_finished
        End Get
        Set(ByVal Value As Boolean)
            calculation_finished = Value
        End Set
    End Property

    Public ReadOnly Property MPIForm() As MPIForm
        Get
            MPIForm = mpi_form
        End Get
    End Property



    'handles mouse clicks on the graphics area, allowing the user to add a label to
    'the current isopleth diagram

    Private Sub IsoplethFormClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GraphicsArea.MouseClick
        ' While the magnifier is shown, a click goes to the normal graphics handling and no label
        ' is added.
        If MagnifierForm.Instance.Visible Then
            GraphicsAreaMouseClick(sender, e)
            Return
        End If

        If calculation_finished Then
            If e.Button = MouseButtons.Left Then
                'have we clicked in the graphics area?
                If MELBEMEX_API.CalculationInProgress Then
                    'this makes sure that we can't try to access MELBEMEX while another
                    'calculation is happening because that could crash MELBEMEX completely
                    MessageBoxInfo("Cannot label this diagram as another calculation is in progress.")
                Else
                    Dim point As PointD
                    ' The click is converted to diagram coordinates: X is the fraction along the
                    ' line from comp_1 to comp_2, and Y is temperature in the display unit.
                    point = DeviceToMELBEMEX(New PointD(e.X, e.Y), GraphicsArea.ClientRectangle.Size)
                    point = GetUserCoords(point)
                    'Ensure the point is within bounds of the diagram
                    If Not IsNothing(point) Then
                        ' Clicks outside 0..1 in X or outside the plotted temperature range are
                        ' ignored.
                        If point.X >= 0 AndAlso point.X <= 1 AndAlso point.Y >= temp_low AndAlso point.Y <= temp_high Then

                            Dim phase_list_type As PhaseListType
                            ' Components are indexed from 1, so element 0 is never set or sent.
                            Dim amount(comp_1.Length - 1) As Double
                            Dim i As Integer, phases_stable As String = ""
                            Dim num_phases As Integer
                            Dim num_stable_phases As Integer
                            Dim stable_phases_array() As String
                            Dim temp As Double, press As Double, angle As Double
                            MELBEMEX_API.OpenDataFile(mpi_form.MPIName, mpi_form.MPRName)
                            ' Y is in the display unit and must be converted; pressure is the same
                            ' over the whole diagram.
                            temp = Units.Temperature.ToInternal(point.Y, temp_units)
                            press = Units.Pressure.ToInternal(pressure_value, press_units)

                            'now we need to set up the calculation again, finding out
                            'which phases are stable under these conditions
                            For i = 1 To comp_1.Length - 1
                                ' Linear mix of the two end compositions, e.g. comp_1 = 0.2,
                                ' comp_2 = 0.6, X = 0.25 gives 0.2 + 0.4 * 0.25 = 0.3.
                                amount(i) = comp_1(i) + (comp_2(i) - comp_1(i)) * point.X
                                If comp_unit_moles Then
                                    MELBEMEX_API.SetComponentAmount(i, amount(i))
                                Else
                                    MELBEMEX_API.SetComponentMass(i, amount(i))
                                End If
                            Next


                            MELBEMEX_API.SetupCalculation(comps, phases, substances, sys_resize, False)
                            MELBEMEX_API.SetTemperature(temp)
                            MELBEMEX_API.SetPressure(press)
                            MELBEMEX_API.ComputeEquilibrium()

                            phase_list_type = PhaseListType.Active
                            'find out which phases are stable
                            num_phases = MELBEMEX_API.NumPhases(phase_list_type)

                            num_stable_phases = 0
                            ' Upper bound num_phases, with entries stored from index 1. The count
                            ' of stable phases can never exceed num_phases.
                            ReDim stable_phases_array(num_phases)
                            For i = 1 To num_phases
                                ' PhaseStable and PhaseName both index the active phase list
                                ' counted above.
                                If MELBEMEX_API.PhaseStable(i) Then
                                    num_stable_phases = num_stable_phases + 1
                                    stable_phases_array(num_stable_phases) = MELBEMEX_API.PhaseName(i, PhaseListType.Active)
                                End If
                            Next

                            'form the list of phases in "stable_phases"
                            phases_stable = ""
                            ' Gives e.g. "A + B + C"; with no stable phase the label text is
                            ' empty.
                            For i = 1 To num_stable_phases
                                phases_stable = phases_stable + stable_phases_array(i)
                                'and the join symbol
                                'there will be n-1 joins
                                If i < num_stable_phases Then
                                    phases_stable = phases_stable + " + "
                                End If
                            Next

                            ' Shift-click skips the dialog and places a horizontal label.
                            If (Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                                angle = 0.0#
                            Else
                                'there is no point in changing the automatic reate according
                                'to whether we are in V mode or not.
                                'there IS a point in changing it because, in H or I mode,
                                'we want to have options which we can see are different for a 
                                'tie line or something, and also according to whether WE want
                                'it wrapped or not - this may or may not exist in the original
                                'diagram
                                LabelDialog.txtPhasesFound.Text = phases_stable
                                ' Cancelling leaves the diagram unchanged.
                                If LabelDialog.ShowDialog = DialogResult.Cancel Then
                                    Return
                                End If
                                angle = CDbl(LabelDialog.updownTextAngle.Value)
                            End If

                            ' The label is placed at the clicked point in diagram coordinates.
                            Label("|I|K" + phases_stable, point.X, point.Y, 0.4, angle)
                            Refresh()
                        End If
                    End If

                End If
            End If
        End If
    End Sub



    'overrides default Windows Form handler to clean up and check if the
    'TDB Form hasn't finished its calculation yet.
    Protected Overrides Sub OnFrmClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' A finished diagram closes only after confirmation.
        If calculation_finished Then
            If MessageBoxYesNo("Do you really want to close this window?") = DialogResult.No Then
                e.Cancel = True
            End If
        Else
            ' While calculating, closing is always cancelled. Answering Yes only requests the
            ' stop, so the window must be closed again afterwards.
            If MessageBoxYesNo("The calculation has not yet finished, do you really want to stop it?") = DialogResult.Yes Then
                mpi_form.StopCalculation = True
            End If
            e.Cancel = True
        End If
    End Sub
End Class
