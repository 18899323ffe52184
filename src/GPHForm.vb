' Builds a form where the user picks plot axes for a GPH file, and turns those picks into a
' command macro that is run by the program started through melbemex_cmd. Initialise makes a
' working copy of the file and loads it through the native wrappers in DLLFuncs. It then fills the
' component, phase and substance lists and the property menus, and GPHForm_Load sets control
' defaults when the form is shown. Menu choices are mapped through lookup tables keyed by the
' Abscissa, Ordinate and Value enums, whose integer values index the text and command arrays.
' RunMELBEMEX writes start.mac into a scratch directory, runs the program, then hands diagram.mta
' on or saves it, and always deletes the scratch directory.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.ComponentModel

Public Class GPHForm

#Region "Declarations"

    ''' <summary>
    ''' These are static wrappers around melbemex_studio.dll, and the private constructor prevents
    ''' instances. Initialise uses item list 1 for components, 2 for phases and 3 for substances.
    ''' </summary>
    Private NotInheritable Class DLLFuncs

        ''' <summary>
        ''' Every wrapper uses Cdecl and ANSI strings. Integer and Boolean arguments are declared
        ''' ByRef, so the native side receives pointers, and each string is passed together with its
        ''' length as a separate argument.
        ''' </summary>
        <DllImport("melbemex_studio.dll", CharSet:=CharSet.Ansi, EntryPoint:="gph_load_file", CallingConvention:=CallingConvention.Cdecl)>
        Private Shared Function GPH_LOAD_FILE(ByVal FileName As String, ByVal FileNameLen As Integer) As Integer
        End Function

        ''' <summary>
        ''' Private: callers go through GetItemName, which supplies the shared buffer and trims the
        ''' result.
        ''' </summary>
        <DllImport("melbemex_studio.dll", CharSet:=CharSet.Ansi, EntryPoint:="gph_item_name", CallingConvention:=CallingConvention.Cdecl)>
        Private Shared Sub GPH_ITEM_NAME(ByRef List As Integer, ByRef Item As Integer, ByVal Name As System.Text.StringBuilder, ByVal NameLen As Integer)
        End Sub

        ''' <summary>
        ''' Writes the three counts into the caller's variables; Initialise sizes every per-item
        ''' array from them.
        ''' </summary>
        <DllImport("melbemex_studio.dll", CharSet:=CharSet.Ansi, EntryPoint:="gph_num_items", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub GetNumItems(ByRef NumComps As Integer, ByRef NumPhases As Integer, ByRef NumSubstances As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", CharSet:=CharSet.Ansi, EntryPoint:="gph_create_plot", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Function CreatePlot(ByVal FileName As String, ByVal FileNameLen As Integer, ByRef Flags As Integer, ByRef NumPoints As Integer, ByRef NumLines As Integer, ByRef XPoints As Double, ByRef YPoints As Single, ByVal XAnnot As String, ByVal XAnnotLen As Integer, ByVal YAnnot As String, ByVal YAnnotLen As Integer, ByVal Title As String, ByVal TitleLen As Integer) As Integer
        End Function

        ''' <summary>
        ''' Reports file-level flags, the number of user variables and a numeric temperature unit
        ''' code, which Initialise maps to Units.Temperature.Unit.
        ''' </summary>
        <DllImport("melbemex_studio.dll", CharSet:=CharSet.Ansi, EntryPoint:="get_gph_info", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub GetFileInfo(ByRef IsTempFixed As Boolean, ByRef IsIdealGasPressureFixed As Boolean, ByRef HasViscosity As Boolean, ByRef HasSystemVolume As Boolean, ByRef HasPhActivity As Boolean, ByRef NumUserVariables As Integer, ByRef TempUnit As Integer)
        End Sub

        ''' <summary>
        ''' Fills Present and HasVolume for one 1-based phase number; Initialise passes array slots
        ''' directly so they are written in place.
        ''' </summary>
        <DllImport("melbemex_studio.dll", CharSet:=CharSet.Ansi, EntryPoint:="get_gph_phase_info", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub GetPhaseInfo(ByRef PhaseNum As Integer, ByRef Present As Boolean, ByRef HasVolume As Boolean)
        End Sub

        <DllImport("melbemex_studio.dll", CharSet:=CharSet.Ansi, EntryPoint:="gph_species_stable", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Function IsSubstanceStable(ByRef SubstanceNum As Integer) As Boolean
        End Function

        ''' <summary>
        ''' Initialise uses the returned number directly as an index into phase_present.
        ''' </summary>
        <DllImport("melbemex_studio.dll", CharSet:=CharSet.Ansi, EntryPoint:="gph_phase_num_from_species", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Function GetPhaseNumFromSubstanceNum(ByRef SubstanceNum As Integer) As Integer
        End Function

        ''' <summary>
        ''' Shared output buffer of 100 spaces, so its Length of 100 is the room the native call is
        ''' told it has. Because it is shared, each GetItemName call overwrites the previous
        ''' contents.
        ''' </summary>
        Private Shared TempString As New System.Text.StringBuilder(New String(" "c, 100))

        Private Sub New()

        End Sub

        Public Shared Function LoadGPHFile(ByVal FileName As String) As Integer
            Return GPH_LOAD_FILE(FileName, FileName.Length)
        End Function

        Public Shared Function GetItemName(ByVal ItemList As Integer, ByVal ItemNum As Integer) As String
            ' The buffer is filled in place. ToString.Trim then drops the leading and trailing
            ' spaces left in the 100-character buffer, so only the name text is returned.
            GPH_ITEM_NAME(ItemList, ItemNum, TempString, TempString.Length)
            Return TempString.ToString.Trim
        End Function

    End Class

#End Region

#Region "Enumerations"
    ''' <summary>
    ''' Members index abscissa_text and the first dimension of abscissa_command. cmbAbscissaProperty
    ''' is filled in this order, so Def (0) is the initial choice; reordering members changes both
    ''' the lookups and the default.
    ''' </summary>
    Public Enum Abscissa
        Def
        Temperature
        Mass
        Amount
    End Enum

    ''' <summary>
    ''' Members index ordinate_text and the first dimension of ordinate_command. The combo box lists
    ''' them in this order, so Mass (0) is the initial ordinate property, and its handler then
    ''' preselects 'All phases'.
    ''' </summary>
    Public Enum Ordinate
        Mass
        Amount
        MassFraction
        AmountFraction
        Enthalpy
        HeatCapacity
        GibbsEnergy
        Entropy
        ChemicalPotential
        Temperature
        Pressure
        Volume
        Density
        Viscosity
        ComponentDistribution
        ComponentActivity
        pH
        UserVariable
    End Enum

    ''' <summary>
    ''' Members index value_text and the second dimension of both command tables. Each value_text
    ''' string is distinct, which Array.IndexOf relies on to turn a displayed menu string back into
    ''' its Value.
    ''' </summary>
    Public Enum Value
        Component
        Substance
        Phase
        ComponentsAll
        SubstancesAll
        PhasesAll
        PhasesInSystem
        ComponentsInPhase
        ComponentsInWholePhase
        SubstancesInPhase
        FractionPhases
        System
        LinearReference
        Recalculated
        MolesInPhase
        MassInPhase
        PartialPressureGas
        Def
        H_IonActivity
        IdealGas
        All
    End Enum
#End Region

    Private orig_gph_name As String 'The name of the file as passed to the form
    ''' <summary>
    ''' gph_name is set by Initialise from TempFiles.Inst.CopyToTempFile. It is what the native
    ''' library loads and what RunMELBEMEX copies into the scratch directory, while orig_gph_name
    ''' supplies the title and the save locations.
    ''' </summary>
    Private gph_name As String 'The name of the temp file
    Private num_comps As Integer
    Private num_phases As Integer
    Private num_substances As Integer
    Private num_user_vars As Integer
    ''' <summary>
    ''' Per-item arrays are sized count + 1, so index i matches the native 1-based item number. Slot
    ''' 0 holds 'All' in the name arrays and is otherwise unused.
    ''' </summary>
    Private component_name() As String
    Private component_display() As String
    Private phase_name() As String
    ''' <summary>
    ''' phase_name carries ',1'/',2' suffixes for adjacent duplicate names, and phase_name_orig
    ''' keeps the names as read. phase_name_display is the padded 'number name' text shown in
    ''' lstPhases and is used to map a selected item back to its phase number.
    ''' </summary>
    Private phase_name_orig() As String
    Private phase_name_display() As String
    Private substance_list() As String
    Private substance_display() As String
    Private phase_present() As Boolean
    Private substance_present() As Boolean
    Private phase_has_volume() As Boolean
    ''' <summary>
    ''' Phase number of each substance; it decides whether the substance is listed.
    ''' </summary>
    Private substance_phase_num() As Integer
    Private system_has_volume As Boolean
    Private aq_present As Boolean = False
    Private gas_present As Boolean = False
    Private is_temperature_fixed As Boolean
    Private is_ideal_gas_pressure_fixed As Boolean
    Private has_viscosity As Boolean
    ''' <summary>
    ''' True when at least one present phase has volume. It decides whether Volume and Density stay
    ''' in the ordinate menu and whether 'Phase' is offered for them; system_has_volume controls
    ''' their 'System' and 'All phases' options.
    ''' </summary>
    Private has_volume As Boolean
    Private has_ph_activity As Boolean
    Private temperature_unit As Units.Temperature.Unit
    ''' <summary>
    ''' Last selected listbox indices, not item numbers. cmbOrdinateValue_SelectedIndexChanged
    ''' restores them when a list becomes selectable again.
    ''' </summary>
    Private selected_phase As Integer = 0
    Private selected_component As Integer = 0
    Private selected_substance As Integer = 0
    Dim melbemex_cmd As New Process
    ''' <summary>
    ''' Arrays are sized from enum member counts so that every enum value is a valid index: 4
    ''' abscissa texts, 18 ordinate texts and 21 value texts.
    ''' </summary>
    Private abscissa_text(System.Enum.GetValues(GetType(Abscissa)).Length - 1) As String
    ''' <summary>
    ''' Command fragments are indexed by (property, value). Only the pairs filled in the constructor
    ''' hold text; the rest stay Nothing, which concatenates as an empty string.
    ''' </summary>
    Private abscissa_command(System.Enum.GetValues(GetType(Abscissa)).Length - 1, System.Enum.GetValues(GetType(Value)).Length - 1) As String
    Private ordinate_text(System.Enum.GetValues(GetType(Ordinate)).Length - 1) As String
    Private ordinate_command(System.Enum.GetValues(GetType(Ordinate)).Length - 1, System.Enum.GetValues(GetType(Value)).Length - 1) As String
    Private value_text(System.Enum.GetValues(GetType(Value)).Length - 1) As String

#Region "Properties"
    ''' <summary>
    ''' Setting this before Initialise changes which file is copied and loaded. Afterwards it
    ''' changes only the title on a later load and the save locations, not the working copy.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return orig_gph_name
        End Get
        Set(ByVal Value As String)
            orig_gph_name = Value
        End Set
    End Property
#End Region

#Region "Form methods"

    ''' <summary>
    ''' Builds the fixed lookup tables only. The item lists and menus are filled later by
    ''' Initialise, which needs the native library.
    ''' </summary>
    Public Sub New(ByVal FileName As String)

        InitializeComponent()

        Me.orig_gph_name = FileName

        Me.Icon = My.Resources.melbemex_icon

        'Populate arrays with abscissa options
        System.Array.Clear(abscissa_command, 0, abscissa_command.Length)
        System.Array.Clear(abscissa_text, 0, abscissa_text.Length)
        ' Each abscissa property has exactly one command pair; for example, Mass pairs only with
        ' Value.Component. CreateAbscissaCommand relies on this when it derives value_index from
        ' the property alone.
        abscissa_text(Abscissa.Def) = "Default variable"
        abscissa_command(Abscissa.Def, Value.Def) = "DEFAULT"
        abscissa_text(Abscissa.Temperature) = "Temperature"
        abscissa_command(Abscissa.Temperature, Value.System) = "TEMPERATURE SYSTEM"
        abscissa_text(Abscissa.Mass) = "Mass"
        abscissa_command(Abscissa.Mass, Value.Component) = "MASS COMPONENT"
        abscissa_text(Abscissa.Amount) = "Amount"
        abscissa_command(Abscissa.Amount, Value.Component) = "N COMPONENT"

        'Populate arrays with ordinate options
        System.Array.Clear(ordinate_command, 0, ordinate_command.Length)
        System.Array.Clear(ordinate_text, 0, ordinate_text.Length)
        ' Several values can share one command text, and the value chosen then decides what
        ' CreateOrdinateCommand appends. For example, Amount with Substance gives 'N
        ' SUBSTANCE(5)', but with SubstancesAll it gives plain 'N SUBSTANCE'.
        ordinate_text(Ordinate.Amount) = "Amount"
        ordinate_command(Ordinate.Amount, Value.ComponentsAll) = "N COMPONENT"
        ordinate_command(Ordinate.Amount, Value.SubstancesAll) = "N SUBSTANCE"
        ordinate_command(Ordinate.Amount, Value.Substance) = "N SUBSTANCE"
        ordinate_command(Ordinate.Amount, Value.SubstancesInPhase) = "N SUBSTANCE"
        ordinate_command(Ordinate.Amount, Value.PhasesAll) = "N PHASE"
        ordinate_command(Ordinate.Amount, Value.Phase) = "N PHASE"
        ordinate_text(Ordinate.Mass) = "Mass"
        ordinate_command(Ordinate.Mass, Value.ComponentsAll) = "MASS COMPONENT"
        ordinate_command(Ordinate.Mass, Value.SubstancesAll) = "MASS SUBSTANCE"
        ordinate_command(Ordinate.Mass, Value.Substance) = "MASS SUBSTANCE"
        ordinate_command(Ordinate.Mass, Value.SubstancesInPhase) = "MASS SUBSTANCE"
        ordinate_command(Ordinate.Mass, Value.PhasesAll) = "MASS PHASE"
        ordinate_command(Ordinate.Mass, Value.Phase) = "MASS PHASE"
        ordinate_text(Ordinate.AmountFraction) = "Amount fraction"
        ' Every value that SetOrdinateValueMenu can offer for a property has an entry in this
        ' table, so CreateOrdinateCommand finds a command for any menu choice.
        ordinate_command(Ordinate.AmountFraction, Value.PhasesInSystem) = "N FRACTION_OF_PHASE"
        ordinate_command(Ordinate.AmountFraction, Value.ComponentsInPhase) = "COMPONENT_DIST MOLES_IN_PHASE"
        ordinate_command(Ordinate.AmountFraction, Value.ComponentsInWholePhase) = "COMPONENT_DIST MOLES_IN_PHASE"
        ordinate_command(Ordinate.AmountFraction, Value.SubstancesInPhase) = "X SUBSTANCE"
        ordinate_command(Ordinate.AmountFraction, Value.PartialPressureGas) = "PARTIAL_PRESSURE SUBSTANCE"
        ordinate_text(Ordinate.MassFraction) = "Mass fraction"
        ordinate_command(Ordinate.MassFraction, Value.PhasesInSystem) = "MASS FRACTION_OF_PHASE"
        ordinate_command(Ordinate.MassFraction, Value.ComponentsInPhase) = "COMPONENT_DIST MASS_IN_PHASE"
        ordinate_command(Ordinate.MassFraction, Value.ComponentsInWholePhase) = "COMPONENT_DIST MASS_IN_PHASE"
        ordinate_command(Ordinate.MassFraction, Value.SubstancesInPhase) = "W SUBSTANCE"
        ordinate_text(Ordinate.Enthalpy) = "Enthalpy"
        ordinate_command(Ordinate.Enthalpy, Value.System) = "ENTHALPY SYSTEM"
        ordinate_command(Ordinate.Enthalpy, Value.LinearReference) = "ENTHALPY LINEAR"
        ordinate_command(Ordinate.Enthalpy, Value.PhasesAll) = "ENTHALPY PHASE"
        ordinate_text(Ordinate.HeatCapacity) = "Heat Capacity"
        ordinate_command(Ordinate.HeatCapacity, Value.System) = "HEAT_CAPACITY SYSTEM"
        ordinate_text(Ordinate.GibbsEnergy) = "Gibbs Energy"
        ordinate_command(Ordinate.GibbsEnergy, Value.System) = "GIBBS_ENERGY SYSTEM"
        ordinate_command(Ordinate.GibbsEnergy, Value.LinearReference) = "GIBBS_ENERGY LINEAR"
        ordinate_command(Ordinate.GibbsEnergy, Value.PhasesAll) = "GIBBS_ENERGY PHASE"
        ordinate_text(Ordinate.Entropy) = "Entropy"
        ordinate_command(Ordinate.Entropy, Value.System) = "ENTROPY SYSTEM"
        ordinate_command(Ordinate.Entropy, Value.LinearReference) = "ENTROPY LINEAR"
        ordinate_command(Ordinate.Entropy, Value.PhasesAll) = "ENTROPY PHASE"
        ordinate_text(Ordinate.ChemicalPotential) = "Chemical Potential"
        ordinate_command(Ordinate.ChemicalPotential, Value.ComponentsAll) = "CHEMICAL_POTENTIAL COMPONENT"
        ordinate_text(Ordinate.Temperature) = "Temperature"
        ordinate_command(Ordinate.Temperature, Value.System) = "TEMPERATURE SYSTEM"
        ordinate_text(Ordinate.Pressure) = "Pressure"
        ordinate_command(Ordinate.Pressure, Value.IdealGas) = "PRESSURE SYSTEM"
        ordinate_text(Ordinate.Volume) = "Volume"
        ordinate_command(Ordinate.Volume, Value.System) = "VOLUME SYSTEM"
        ordinate_command(Ordinate.Volume, Value.PhasesAll) = "VOLUME PHASE"
        ordinate_command(Ordinate.Volume, Value.Phase) = "VOLUME PHASE"
        ordinate_text(Ordinate.Density) = "Density"
        ordinate_command(Ordinate.Density, Value.System) = "DENSITY SYSTEM"
        ordinate_command(Ordinate.Density, Value.PhasesAll) = "DENSITY PHASE"
        ordinate_command(Ordinate.Density, Value.Phase) = "DENSITY PHASE"
        ordinate_text(Ordinate.Viscosity) = "Viscosity"
        ordinate_command(Ordinate.Viscosity, Value.PhasesAll) = "VISCOSITY PHASE"
        ordinate_text(Ordinate.ComponentDistribution) = "Component Distribution"
        ordinate_command(Ordinate.ComponentDistribution, Value.Component) = "COMPONENT_DIST COMPONENT"
        ordinate_text(Ordinate.ComponentActivity) = "Activity"
        ordinate_command(Ordinate.ComponentActivity, Value.ComponentsAll) = "COMPONENT_ACTIVITY COMPONENT"
        ordinate_text(Ordinate.pH) = "pH"
        ordinate_command(Ordinate.pH, Value.H_IonActivity) = "PH ACTIVITY"
        ordinate_text(Ordinate.UserVariable) = "User Variable"
        ordinate_command(Ordinate.UserVariable, Value.All) = "USER_VARIABLE ALL"

        'Insert super short commands
        value_text(Value.Def) = "Default"
        value_text(Value.All) = "All"

        'Populate array with options for ordinate value menu
        value_text(Value.Component) = "Component"
        value_text(Value.Substance) = "Substance"
        value_text(Value.Phase) = "Phase"
        value_text(Value.ComponentsAll) = "All components"
        value_text(Value.SubstancesAll) = "All substances"
        value_text(Value.PhasesAll) = "All phases"
        value_text(Value.PhasesInSystem) = "All phases in system"
        value_text(Value.ComponentsInPhase) = "All components in phase"
        value_text(Value.ComponentsInWholePhase) = "All components in phase (combine M-G)"
        value_text(Value.SubstancesInPhase) = "All substances in phase"
        value_text(Value.FractionPhases) = "Fraction of phases"
        value_text(Value.System) = "System"
        value_text(Value.LinearReference) = "Linear reference"
        value_text(Value.Recalculated) = "Recalculated"
        value_text(Value.MolesInPhase) = "Moles in phase"
        value_text(Value.MassInPhase) = "Mass in phase"
        value_text(Value.IdealGas) = "Ideal Gas"
        value_text(Value.PartialPressureGas) = "Partial pressure in Gas phase"
        value_text(Value.H_IonActivity) = "H/+ ion activity"
    End Sub

    ''' <summary>
    ''' Resets limits and checkboxes to fixed defaults each time the form loads. The title shows the
    ''' file name followed by its folder: for 'C:\data\run.gph' it becomes 'run.gph [C:\data]',
    ''' because Path.Combine returns its second argument when that argument is already rooted.
    ''' </summary>
    Private Sub GPHForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        'Set form title
        Text = Path.GetFileName(orig_gph_name) & " [" & Path.Combine(Path.GetPathRoot(orig_gph_name), Path.GetDirectoryName(orig_gph_name)) & "]"

        'Set default values for form items
        txtOrdinateLimitMin.Text = "0"
        txtOrdinateLimitMax.Text = "1"
        ' Checking Auto, if it was unchecked, raises CheckedChanged, which disables the min/max
        ' boxes. The '0' and '1' only matter once Auto is cleared again.
        chkOrdinateLimitAuto.Checked = True
        txtAbscissaLimitMin.Text = "0"
        txtAbscissaLimitMax.Text = "1"
        chkAbscissaLimitAuto.Checked = True
        lblOrdinateComment.Text = ""
        ' With SelectionMode None no phase can be picked until an ordinate value that needs a
        ' phase switches the list to One.
        lstPhases.SelectionMode = SelectionMode.None
        ' Shows temperature_unit as it stands when the form loads, so the file's own unit appears
        ' only if Initialise has already run.
        cmbTempUnit.SelectedItem = Units.Temperature.ShortName(temperature_unit)
        cmbPressureUnit.SelectedItem = Units.Pressure.ShortName(Units.Pressure.Unit.Pascal)
        chkNameLabels.Checked = False

    End Sub

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Makes the working copy, loads it and fills the lists and menus that the event handlers below
    ''' read. Returns False after showing an error if loading fails, leaving the lists empty;
    ''' otherwise it returns True.
    ''' </summary>
    Public Function Initialise() As Boolean

        Dim success As Boolean = True

        'Copy file to temp file
        gph_name = TempFiles.Inst.CopyToTempFile(orig_gph_name, ".gph")

        Me.Cursor = Cursors.WaitCursor

        ' A nonzero status from the native load counts as failure. None of the queries below run
        ' in that case, and the working copy is deleted.
        If LoadFile() <> 0 Then
            Me.Cursor = Cursors.Default
            Utils.MessageBoxError("There was an error opening the GPH file:" & vbCrLf & orig_gph_name)
            MELBEMEX_API.WriteToLog("Error opening GPH file: " & orig_gph_name, True)
            ' Only IOException, such as the copy still being locked, is swallowed; any other
            ' exception from Delete propagates to the caller.
            Try
                File.Delete(gph_name)
            Catch ex As IOException
                'File is locked
#If DEBUG Then
                Console.WriteLine(ex)
#End If
            End Try
            ' Exit Function returns the function's own default value, False, because the final
            ' Return is never reached.
            success = False
            Exit Function
        End If

        'Populate lists
        Dim i As Integer
        Dim fieldWidth As Integer
        Dim fmt As String
        Dim TempUnitInt As Integer
        DLLFuncs.GetNumItems(num_comps, num_phases, num_substances)
        ' Each array gets count + 1 elements so that item i sits at index i.
        ReDim component_name(num_comps)
        ReDim component_display(num_comps)
        ReDim phase_name(num_phases)
        ReDim phase_name_orig(num_phases)
        ReDim phase_name_display(num_phases)
        ReDim phase_present(num_phases)
        ReDim phase_has_volume(num_phases)
        ReDim substance_list(num_substances)
        ReDim substance_display(num_substances)
        ReDim substance_present(num_substances)
        ReDim substance_phase_num(num_substances)

        'Disable list formatting while populating listboxes
        lstComponents.SuspendLayout()
        lstPhases.SuspendLayout()
        lstSubstances.SuspendLayout()
        ' The lists are rebuilt from scratch, so earlier entries do not remain.
        lstComponents.Items.Clear()
        lstPhases.Items.Clear()
        lstSubstances.Items.Clear()
        cmbFocusComponent.Items.Clear()

        'Fetch component names into array and into list
        component_name(0) = "All"
        ' The number column is as wide as the digit count of the largest number. For 12
        ' components, Log10(12)+1 = 2.08, which truncates to 2, so fmt is '{0,2:D} {1}' and
        ' component 7 shows as ' 7 name', keeping the names aligned.
        fieldWidth = CType(Math.Truncate(Math.Log10(num_comps) + 1), Int32)
        fmt = "{0," & fieldWidth & ":D} {1}"
        For i = 1 To num_comps
            ' The display text added here is also what SelectedComponentName later searches for in
            ' component_display.
            component_name(i) = DLLFuncs.GetItemName(1, i)
            component_display(i) = String.Format(fmt, i, component_name(i))
            lstComponents.Items.Add(component_display(i))
            cmbFocusComponent.Items.Add(component_name(i))
        Next i

        'Fetch names of all phases (including multiple misc gaps)and put into array for retrieval
        'Then create names for multiple misc gaps, which includes ", 1" or ", 2" etc.
        phase_name(0) = "All"
        fieldWidth = CType(Math.Truncate(Math.Log10(num_phases) + 1), Int32)
        fmt = "{0," & fieldWidth & ":D} {1}"
        For i = 1 To num_phases
            phase_name(i) = DLLFuncs.GetItemName(2, i)
            phase_name_orig(i) = phase_name(i)
            ' Only adjacent duplicates are detected. Two consecutive phases both named 'SOLID'
            ' become 'SOLID,1' and 'SOLID,2', while phase_name_orig still holds 'SOLID' for both;
            ' phase 1 is compared against the 'All' in slot 0.
            If phase_name(i) = phase_name(i - 1) Then
                phase_name(i - 1) &= ",1"
                phase_name(i) &= ",2"
            End If
        Next i

        'Assume the system has no phases with volume
        has_volume = False

        'Get boolean values of phases (phase present and is volume)
        'Populate phase list with present phases
        For i = 1 To num_phases
            ' Reuses the fmt built above from num_phases.
            phase_name_display(i) = String.Format(fmt, i, phase_name(i))
            DLLFuncs.GetPhaseInfo(i, phase_present(i), phase_has_volume(i))

            'Check for system having a phase with volume (true if any stable phase has volume...)
            If phase_has_volume(i) And phase_present(i) Then
                has_volume = True
            End If

            'Add stable phases into phase listbox
            If phase_present(i) Then lstPhases.Items.Add(phase_name_display(i))
            ' These flags compare the unsuffixed name exactly. gas_present later decides whether
            ' the partial-pressure option appears for Amount fraction.
            If phase_name_orig(i) = "AQUEOUS" And phase_present(i) Then aq_present = True
            If phase_name_orig(i) = "GAS" And phase_present(i) Then gas_present = True
        Next i

        'Get substance names and add to substance listbox if phases are present.
        substance_list(0) = "All"
        fieldWidth = CType(Math.Truncate(Math.Log10(num_substances) + 1), Int32)
        fmt = "{0," & fieldWidth & ":D} {1}"
        For i = 1 To num_substances
            substance_list(i) = DLLFuncs.GetItemName(3, i)
            substance_display(i) = String.Format(fmt, i, substance_list(i))
            ' substance_present is recorded for each substance, but the listbox test below goes by
            ' whether the substance's phase is present.
            substance_present(i) = DLLFuncs.IsSubstanceStable(i)
            ' The returned phase number is used directly as the phase_present index in the next
            ' test.
            substance_phase_num(i) = DLLFuncs.GetPhaseNumFromSubstanceNum(i)

            'Add stable substances into substance listbox
            If phase_present(substance_phase_num(i)) Then lstSubstances.Items.Add(substance_display(i))
        Next i

        'Enable formatting and make list items appear
        lstComponents.ResumeLayout()
        lstPhases.ResumeLayout()
        lstSubstances.ResumeLayout()

        Me.Cursor = Cursors.Default

        'Add property menu to abscissa and ordinate combo boxes
        cmbAbscissaProperty.Items.AddRange(abscissa_text)
        ' Setting SelectedIndex raises SelectedIndexChanged, which fills cmbAbscissaValue; index 0
        ' is 'Default variable'.
        cmbAbscissaProperty.SelectedIndex = 0
        ' AddRange adds all 18 ordinate texts. Those that do not apply are removed further down,
        ' once the file info has been read.
        cmbOrdinateProperty.Items.AddRange(ordinate_text)
        ' Index 0 is Mass. Its handler builds the value menu, preselects 'All phases' and so shows
        ' the focus component controls. This runs before GetFileInfo, which works because the Mass
        ' menu does not depend on the flags that call sets.
        cmbOrdinateProperty.SelectedIndex = 0
        ' cmbFocusComponent.SelectedIndexChanged is wired to the ordinate value handler, so this
        ' runs that handler again with the lists now filled.
        cmbFocusComponent.SelectedIndex = 0

        'Get file info
        DLLFuncs.GetFileInfo(is_temperature_fixed, is_ideal_gas_pressure_fixed, has_viscosity, system_has_volume, has_ph_activity, num_user_vars, TempUnitInt)
        ' Codes 1 to 4 map to Kelvin, Celsius, Rankine and Fahrenheit; any other code leaves
        ' temperature_unit unchanged.
        Select Case TempUnitInt
            Case 1
                temperature_unit = Units.Temperature.Unit.Kelvin
            Case 2
                temperature_unit = Units.Temperature.Unit.Celsius
            Case 3
                temperature_unit = Units.Temperature.Unit.Rankine
            Case 4
                temperature_unit = Units.Temperature.Unit.Fahrenheit
        End Select

        'Remove invalid ordinate properties
        If Not has_volume Then
            ' Items are removed by text, and Remove does nothing when the text is absent, so any
            ' combination of these checks works. The current selection, Mass, is never among the
            ' removed items.
            cmbOrdinateProperty.Items.Remove(ordinate_text(Ordinate.Volume))
            cmbOrdinateProperty.Items.Remove(ordinate_text(Ordinate.Density))
        End If
        ' With a fixed temperature, Temperature and Heat Capacity are dropped, while Gibbs energy,
        ' enthalpy and entropy gain 'Linear reference' in SetOrdinateValueMenu.
        If is_temperature_fixed Then
            cmbOrdinateProperty.Items.Remove(ordinate_text(Ordinate.Temperature))
            cmbOrdinateProperty.Items.Remove(ordinate_text(Ordinate.HeatCapacity))
        End If
        If is_ideal_gas_pressure_fixed Then cmbOrdinateProperty.Items.Remove(ordinate_text(Ordinate.Pressure))
        If Not has_viscosity Then cmbOrdinateProperty.Items.Remove(ordinate_text(Ordinate.Viscosity))
        If Not has_ph_activity Then cmbOrdinateProperty.Items.Remove(ordinate_text(Ordinate.pH))
        If num_user_vars = 0 Then cmbOrdinateProperty.Items.Remove(ordinate_text(Ordinate.UserVariable))

        Return success

    End Function

#End Region

#Region "Private methods"

#Region "Form"

    ''' <summary>
    ''' Loads the working copy, not the original file, and returns the native status code;
    ''' Initialise treats 0 as success.
    ''' </summary>
    Private Function LoadFile() As Integer
        Return DLLFuncs.LoadGPHFile(gph_name)
    End Function

#End Region

    ''' <summary>
    ''' Both buttons share one path; the flag only changes the last macro lines and what is done
    ''' with the output.
    ''' </summary>
    Private Sub butPlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butPlot.Click
        RunMELBEMEX(True)
    End Sub

    Private Sub butTabulate_Click(sender As Object, e As System.EventArgs) Handles butTabulate.Click
        RunMELBEMEX(False)
    End Sub

    ''' <summary>
    ''' Writes a macro into a scratch directory under the user's temp path and runs the command
    ''' program there with the macro as its argument. It then uses diagram.mta from that directory:
    ''' plotting passes it to MainForm.LoadMetafile, and tabulating offers to copy it to a .csv or
    ''' .gtb file.
    ''' </summary>
    Private Sub RunMELBEMEX(ByVal plot As Boolean)
        ' The directory name is fixed, so every run reuses the same directory and then removes it.
        Dim tempDir As String = IO.Path.Combine(IO.Path.GetTempPath, "melbemex\plot_files")
        IO.Directory.CreateDirectory(tempDir)

        Using sw As New StreamWriter(Path.Combine(tempDir, "start.mac"))

            ' Copies the working copy beside the macro so that PLOT FILE can name it without a
            ' path; True overwrites a copy left from an earlier run.
            File.Copy(gph_name, Path.Combine(tempDir, Path.GetFileName(gph_name)), True)
            ' Removes any earlier output so that an old diagram.mta is not used; File.Delete does
            ' nothing when the file is absent.
            File.Delete(Path.Combine(tempDir, "diagram.mta"))

            'No ternary plots
            sw.WriteLine("[TER=NONE")

            'No hcp file
            sw.WriteLine("[HCPY=NONE")
            sw.WriteLine("MULTIPHASE")

            'Plot abscissa and ordinate
            sw.WriteLine("PLOT FILE '" & Path.GetFileName(gph_name) & "' !")
            ' Lines are written in a fixed order: file, abscissa and its options, ordinate and its
            ' options, title, units, then output and exit. The axis and option lines end with '
            ' !'.
            Dim AbscissaCommand As String = CreateAbscissaCommand()
            sw.WriteLine(AbscissaCommand)
            If chkAbscissaLog.Checked Then sw.WriteLine("ABSCISSA LOG YES !")
            If chkAbscissaReciprocal.Checked Then sw.WriteLine("ABSCISSA RECIPROCAL YES !")
            ' Limit texts are written as typed, and only when Auto is cleared; min '0' and max '1'
            ' give 'ABSCISSA LIMITS 0 1 !'.
            If Not chkAbscissaLimitAuto.Checked Then sw.WriteLine("ABSCISSA LIMITS " & txtAbscissaLimitMin.Text & " " & txtAbscissaLimitMax.Text & " !")
            Dim OrdinateCommand As String = CreateOrdinateCommand()
            sw.WriteLine(OrdinateCommand)
            If chkOrdinateLog.Checked Then sw.WriteLine("ORDINATE LOG YES !")
            If chkOrdinateReciprocal.Checked Then sw.WriteLine("ORDINATE RECIPROCAL YES !")
            If Not chkOrdinateLimitAuto.Checked Then sw.WriteLine("ORDINATE LIMITS " & txtOrdinateLimitMin.Text & " " & txtOrdinateLimitMax.Text & " !")
            If txtGraphTitle.Text <> "" Then sw.WriteLine("PLOT TITLE '" & txtGraphTitle.Text & "' !")
            ' The unit short names chosen on the form are converted back to enum values and
            ' written by their full upper-case names, so the output uses the form's units rather
            ' than the file's.
            Dim tempUnits As Units.Temperature.Unit = Units.Temperature.FromShortName(cmbTempUnit.SelectedItem.ToString)
            sw.WriteLine("UNITS TEMPERATURE " & Units.Temperature.Name(tempUnits).ToUpper & " !")
            Dim pressureUnits As Units.Pressure.Unit = Units.Pressure.FromShortName(cmbPressureUnit.SelectedItem.ToString)
            sw.WriteLine("UNITS PRESSURE " & Units.Pressure.Name(pressureUnits).ToUpper & " !")

            ' Both branches direct the output to diagram.mta: as a metafile for a plot, or as a
            ' spreadsheet table when tabulating.
            If plot Then
                sw.WriteLine("[METAFILE=diagram.mta")
                sw.WriteLine("PLOT GO")
            Else
                sw.WriteLine("[STUDIO_GTB_FILENAME=diagram.mta")
                sw.WriteLine("PLOT TAB SPREADSHEET !")
            End If

            ' The End Using that follows closes the writer, so start.mac is complete on disk
            ' before the process starts.
            sw.WriteLine("RETURN")
            sw.WriteLine("EXIT")
            sw.Close()
        End Using

        '''''''''''''''''''''''''''''''''''''''''''
        'Execute melbemex_cmd'
        '''''''''''''''''''''''''''''''''''''''''''
        melbemex_cmd.StartInfo.FileName = MelbemexCmdProcess.MelbemexCmdFilename()
        ' melbemex_cmd is one Process reused on every click, and its StartInfo is set again each
        ' time.
        melbemex_cmd.StartInfo.Arguments = "start.mac"
        ' Running in the scratch directory lets the macro refer to start.mac, the copied file and
        ' diagram.mta by bare file names.
        melbemex_cmd.StartInfo.WorkingDirectory = tempDir
        melbemex_cmd.StartInfo.CreateNoWindow = True
        melbemex_cmd.StartInfo.UseShellExecute = False
        melbemex_cmd.StartInfo.RedirectStandardOutput = False
        melbemex_cmd.StartInfo.RedirectStandardError = False

        Try
            melbemex_cmd.Start()
            ' This blocks the UI thread until melbemex_cmd exits. The output file is read only
            ' after that.
            melbemex_cmd.WaitForExit()
            If plot Then
                ' The suggested save path is the original path with its extension changed to .mta;
                ' run.gph gives run.mta in the same folder.
                Dim savePath As String = IO.Path.ChangeExtension(orig_gph_name, ".mta")
                MainForm.LoadMetafile(IO.Path.Combine(tempDir, "diagram.mta"), savePath)
            Else
                ' Proposes the original base name in its folder and copies diagram.mta to the
                ' chosen path, overwriting if needed. Whichever filter is chosen, the same file is
                ' copied, and cancelling saves nothing.
                Dim SaveFileDialog1 As New SaveFileDialog
                SaveFileDialog1.FilterIndex = 1
                SaveFileDialog1.RestoreDirectory = True
                SaveFileDialog1.AddExtension = True
                SaveFileDialog1.OverwritePrompt = True
                Dim FileNameWithoutExtension As String = IO.Path.GetFileNameWithoutExtension(orig_gph_name)
                Dim initialDirectory As String = IO.Path.Combine(IO.Path.GetPathRoot(orig_gph_name), IO.Path.GetDirectoryName(orig_gph_name))
                SaveFileDialog1.Filter = "Comma Separated Value File (*.csv)|*.csv|MELBEMEX Spreadsheet File (*.gtb)|*.gtb"
                SaveFileDialog1.FileName = FileNameWithoutExtension
                SaveFileDialog1.InitialDirectory = initialDirectory
                Dim sourcefilename As String = IO.Path.Combine(tempDir, "diagram.mta")
                If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    File.Copy(sourcefilename, SaveFileDialog1.FileName, True)
                End If
                SaveFileDialog1.Dispose()
            End If

        Catch ex As Win32Exception
            ' Win32 error 2 is the file-not-found code, which Start raises when the executable
            ' path does not exist.
            Dim NativeErrorCodeFileNotFound As Integer = 2
            If ex.NativeErrorCode = NativeErrorCodeFileNotFound Then
                Utils.MessageBoxError("Could not find melbemex_cmd.exe.")
            Else
                Utils.MessageBoxError("Error running melbemex_cmd.exe." & vbCrLf & ex.Message)
            End If
            Exit Sub
        Catch ex As Exception
            ' Any other error, from the run, LoadMetafile or the copy, shows two messages, the
            ' first with the full exception text.
            Utils.MessageBoxError(ex.Message & vbCrLf & ex.ToString)
            Utils.MessageBoxError("Error running melbemex_cmd.exe or loading metafile." & vbCrLf & ex.Message)
            Exit Sub
        Finally
            ' Runs after success, after either Catch and after their Exit Sub, so no scratch files
            ' are left behind. Directory.Delete here expects the directory to hold only files.
            Dim filelist As String() = IO.Directory.GetFiles(tempDir)
            For Each singleFile As String In filelist
                File.Delete(singleFile)
            Next
            IO.Directory.Delete(tempDir)
        End Try

    End Sub

    ''' <summary>
    ''' Maps the chosen abscissa text back to its enum value and picks the one Value that property
    ''' has a command for. Def gives 'ABSCISSA DEFAULT !', and Amount with component A gives
    ''' 'ABSCISSA N COMPONENT(A) !'.
    ''' </summary>
    Private Function CreateAbscissaCommand() As String
        Dim command As String
        Dim property_index As Integer
        Dim value_index As Integer
        Dim component_index As Integer

        property_index = System.Array.IndexOf(abscissa_text, cmbAbscissaProperty.SelectedItem.ToString)
        Select Case property_index
            Case Abscissa.Def
                value_index = Value.Def
            Case Abscissa.Mass, Abscissa.Amount
                value_index = Value.Component
            Case Abscissa.Temperature
                value_index = Value.System
        End Select

        command = "ABSCISSA "
        command &= abscissa_command(property_index, value_index)

        'Append component name for mass/moles of component
        If value_index = Value.Component Then
            ' cmbAbscissaValue lists components 1 to num_comps in order, so menu index 0 is
            ' component 1.
            component_index = cmbAbscissaValue.SelectedIndex + 1
            command &= "(" & component_name(component_index) & ")"
        End If

        command &= " !"

        Return command

    End Function

    ''' <summary>
    ''' Looks up the command for the chosen (property, value) pair and appends the selected phase,
    ''' substance number or component in brackets, as the value requires, plus an optional focus
    ''' component. For Amount with Substance and substance 5 selected, the result is 'ORDINATE N
    ''' SUBSTANCE(5) !'.
    ''' </summary>
    Private Function CreateOrdinateCommand() As String
        Dim command As String
        Dim property_index As Integer
        Dim value_index As Integer

        ' Both lookups go by displayed text, so they depend on ordinate_text and value_text being
        ' in enum order with unique entries.
        property_index = System.Array.IndexOf(ordinate_text, cmbOrdinateProperty.SelectedItem.ToString)
        value_index = System.Array.IndexOf(value_text, cmbOrdinateValue.SelectedItem.ToString)

        command = "ORDINATE "
        command &= ordinate_command(property_index, value_index)

        'Append phase name
        Select Case value_index
            Case Value.Phase
                ' For Volume or Density a phase is appended only if it has volume; otherwise the
                ' command carries no phase. CheckSelectedPhaseHasVolume normally moves the
                ' selection to such a phase beforehand.
                If (property_index = Ordinate.Volume Or property_index = Ordinate.Density) Then
                    If phase_has_volume(SelectedPhaseNumber) Then command &= SelectedPhaseName()
                Else 'For all properties except density and volume
                    command &= SelectedPhaseName()
                End If
            Case Value.SubstancesInPhase
                command &= SelectedPhaseName()
            Case Value.ComponentsInPhase
                ' Only this case keeps the duplicate suffix: for the same selection it sends
                ' '(SOLID,2)', whereas ComponentsInWholePhase sends '(SOLID)'.
                command &= SelectedPhaseName(True)
            Case Value.ComponentsInWholePhase
                command &= SelectedPhaseName()
            Case Value.Substance
                ' Substances are identified by their number, not their name.
                command &= SelectedSubstanceNumber()
            Case Value.Component
                command &= SelectedComponentName()
        End Select

        ' Visible is tested too, so a tick left from an earlier value choice is ignored once the
        ' box is hidden.
        If chkFocusComponent.Visible And chkFocusComponent.Checked Then
            command &= " FOCUS COMPONENT(" & cmbFocusComponent.Text & ")"
        End If

        command &= " !"

        Return command

    End Function

    ''' <summary>
    ''' Returns the selected phase in brackets, with or without the duplicate suffix; an item must
    ''' be selected in lstPhases.
    ''' </summary>
    Private Function SelectedPhaseName(Optional ByVal IncludeMiscibilityGapSuffix As Boolean = False) As String
        Dim s As String
        If IncludeMiscibilityGapSuffix Then
            s = "(" & phase_name(SelectedPhaseNumber) & ")"
        Else
            s = "(" & phase_name_orig(SelectedPhaseNumber) & ")"
        End If
        Return s
    End Function

    ''' <summary>
    ''' lstPhases shows only present phases, so its index differs from the phase number. The number
    ''' is recovered by finding the selected text in phase_name_display: if phases 1 and 3 are
    ''' present, list index 1 maps to phase 3.
    ''' </summary>
    Private Function SelectedPhaseNumber() As Integer
        Return System.Array.IndexOf(phase_name_display, lstPhases.SelectedItem.ToString)
    End Function

    ''' <summary>
    ''' Uses the same text lookup in substance_display; the index found is the substance number
    ''' itself, giving for example '(5)'.
    ''' </summary>
    Private Function SelectedSubstanceNumber() As String
        Return "(" & System.Array.IndexOf(substance_display, lstSubstances.SelectedItem.ToString).ToString & ")"
    End Function

    ''' <summary>
    ''' Maps the selected display text to its index and returns that component's name in brackets.
    ''' </summary>
    Private Function SelectedComponentName() As String
        Return "(" & component_name(System.Array.IndexOf(component_display, lstComponents.SelectedItem.ToString)) & ")"
    End Function

    Private Sub cmbAbscissaProperty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAbscissaProperty.SelectedIndexChanged

        'Update the possible values in the abscissa value fix
        cmbAbscissaValue.SuspendLayout()
        cmbAbscissaValue.Items.Clear()

        ' IndexOf yields the Abscissa value because abscissa_text was filled in enum order.
        SetAbscissaValueMenu(System.Array.IndexOf(abscissa_text, cmbAbscissaProperty.SelectedItem.ToString))
        ' Temperature and Default get one entry and are then disabled. Mass and Amount stay
        ' enabled when there is more than one component.
        cmbAbscissaValue.SelectedIndex = 0

        'Disable the abscissa value menu if there is only one option ('All')
        If cmbAbscissaValue.Items.Count = 1 Then
            cmbAbscissaValue.Enabled = False
        Else
            cmbAbscissaValue.Enabled = True
        End If
        cmbAbscissaValue.ResumeLayout()

    End Sub

    ''' <summary>
    ''' For components the entry texts are only for display; CreateAbscissaCommand uses the selected
    ''' index, not the text.
    ''' </summary>
    Private Sub SetAbscissaValueMenu(ByVal abs As Abscissa)

        Dim i As Integer

        Select Case abs

            Case Abscissa.Temperature
                cmbAbscissaValue.Items.Add(value_text(Value.System))

            Case Abscissa.Mass, Abscissa.Amount
                For i = 1 To num_comps
                    cmbAbscissaValue.Items.Add("Component " & component_name(i))
                Next i

            ' Def falls through to here and gets 'Default'.
            Case Else
                cmbAbscissaValue.Items.Add(value_text(Value.Def))

        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds cmbOrdinateValue for the new property, picks a starting value, then applies the
    ''' phase volume rule again.
    ''' </summary>
    Private Sub cmbOrdinateProperty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrdinateProperty.SelectedIndexChanged

        Dim property_index As Integer

        'Update the possible values in the ordinate value fix
        cmbOrdinateValue.SuspendLayout()
        cmbOrdinateValue.Items.Clear()

        property_index = System.Array.IndexOf(ordinate_text, cmbOrdinateProperty.SelectedItem.ToString)

        SetOrdinateValueMenu(property_index)

        ' Mass starts on 'All phases' and Amount on 'All substances', while every other property
        ' starts on its first entry. Changing the selection raises
        ' cmbOrdinateValue_SelectedIndexChanged, which updates the lists and the focus controls.
        Select Case property_index
            Case Ordinate.Mass
                cmbOrdinateValue.SelectedItem = value_text(Value.PhasesAll)
            Case Ordinate.Amount
                cmbOrdinateValue.SelectedItem = value_text(Value.SubstancesAll)
            Case Else
                cmbOrdinateValue.SelectedIndex = 0
        End Select

        'Disable the ordinate value menu if there is only one option ('All')
        If cmbOrdinateValue.Items.Count = 1 Then
            cmbOrdinateValue.Enabled = False
        Else
            cmbOrdinateValue.Enabled = True
        End If
        cmbOrdinateValue.ResumeLayout()

        'Check if the selected phase has volume
        CheckSelectedPhaseHasVolume()

    End Sub

    ''' <summary>
    ''' The options offered depend on flags set by Initialise. gas_present adds partial pressure for
    ''' Amount fraction, is_temperature_fixed adds Linear reference, and the two volume flags decide
    ''' which Volume and Density values appear.
    ''' </summary>
    Private Sub SetOrdinateValueMenu(ByVal ord As Ordinate)

        Select Case ord

            Case Ordinate.Mass, Ordinate.Amount
                cmbOrdinateValue.Items.Add(value_text(Value.ComponentsAll))
                cmbOrdinateValue.Items.Add(value_text(Value.Substance))
                cmbOrdinateValue.Items.Add(value_text(Value.SubstancesInPhase))
                cmbOrdinateValue.Items.Add(value_text(Value.SubstancesAll))
                cmbOrdinateValue.Items.Add(value_text(Value.Phase))
                cmbOrdinateValue.Items.Add(value_text(Value.PhasesAll))
            Case Ordinate.AmountFraction
                cmbOrdinateValue.Items.Add(value_text(Value.PhasesInSystem))
                cmbOrdinateValue.Items.Add(value_text(Value.ComponentsInPhase))
                cmbOrdinateValue.Items.Add(value_text(Value.ComponentsInWholePhase))
                cmbOrdinateValue.Items.Add(value_text(Value.SubstancesInPhase))
                If gas_present Then cmbOrdinateValue.Items.Add(value_text(Value.PartialPressureGas))
            Case Ordinate.MassFraction
                cmbOrdinateValue.Items.Add(value_text(Value.PhasesInSystem))
                cmbOrdinateValue.Items.Add(value_text(Value.ComponentsInPhase))
                cmbOrdinateValue.Items.Add(value_text(Value.ComponentsInWholePhase))
                cmbOrdinateValue.Items.Add(value_text(Value.SubstancesInPhase))
            Case Ordinate.GibbsEnergy
                cmbOrdinateValue.Items.Add(value_text(Value.System))
                If is_temperature_fixed Then cmbOrdinateValue.Items.Add(value_text(Value.LinearReference))
                cmbOrdinateValue.Items.Add(value_text(Value.PhasesAll))
            Case Ordinate.Enthalpy, Ordinate.Entropy
                cmbOrdinateValue.Items.Add(value_text(Value.System))
                If is_temperature_fixed Then cmbOrdinateValue.Items.Add(value_text(Value.LinearReference))
                cmbOrdinateValue.Items.Add(value_text(Value.PhasesAll))
            Case Ordinate.HeatCapacity, Ordinate.Temperature
                cmbOrdinateValue.Items.Add(value_text(Value.System))
            Case Ordinate.ChemicalPotential
                cmbOrdinateValue.Items.Add(value_text(Value.ComponentsAll))
            Case Ordinate.Viscosity
                cmbOrdinateValue.Items.Add(value_text(Value.PhasesAll))
            Case Ordinate.Volume, Ordinate.Density
                ' With system_has_volume False and has_volume True, only 'Phase' is offered; it is
                ' then the sole entry and the menu is disabled.
                If system_has_volume Then
                    cmbOrdinateValue.Items.Add(value_text(Value.System))
                    cmbOrdinateValue.Items.Add(value_text(Value.PhasesAll))
                End If
                If has_volume Then
                    cmbOrdinateValue.Items.Add(value_text(Value.Phase))
                End If
            Case Ordinate.ComponentDistribution
                cmbOrdinateValue.Items.Add(value_text(Value.Component))
            Case Ordinate.ComponentActivity
                cmbOrdinateValue.Items.Add(value_text(Value.ComponentsAll))
            Case Ordinate.pH
                cmbOrdinateValue.Items.Add(value_text(Value.H_IonActivity))
            Case Ordinate.UserVariable
                cmbOrdinateValue.Items.Add(value_text(Value.All))
            Case Ordinate.Pressure
                cmbOrdinateValue.Items.Add(value_text(Value.IdealGas))
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Also runs when the focus component changes, because both events are wired here. It sets
    ''' which of the three lists may be selected for the chosen value and restores the last index
    ''' used in that list. It shows the focus controls again only for the three values that accept a
    ''' focus component.
    ''' </summary>
    Private Sub cmbOrdinateValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOrdinateValue.SelectedIndexChanged, cmbFocusComponent.SelectedIndexChanged

        'Hide the focus component combo box, we'll decide below whether to show it again
        chkFocusComponent.Hide()
        cmbFocusComponent.Hide()

        ' The cast relies on value_text being filled in Value order.
        Dim selected_value As Value = CType(System.Array.IndexOf(value_text, cmbOrdinateValue.SelectedItem.ToString), Value)

        'Display appropriate list for ordinate selection based on ordinate value
        Select Case selected_value
            Case Value.Phase, Value.ComponentsInPhase, Value.ComponentsInWholePhase, Value.SubstancesInPhase
                lblOrdinateComment.Text = "Select the phase from the list below."
                lstPhases.SelectionMode = SelectionMode.One
                ' selected_phase is a listbox index saved by lstPhases_SelectedIndexChanged. It
                ' starts at 0, so the first present phase is selected the first time.
                lstPhases.SelectedIndex = selected_phase
                lstComponents.SelectionMode = SelectionMode.None
                lstSubstances.SelectionMode = SelectionMode.None
            Case Value.Component
                lblOrdinateComment.Text = "Select the component from the list below."
                lstPhases.SelectionMode = SelectionMode.None
                lstComponents.SelectionMode = SelectionMode.One
                lstComponents.SelectedIndex = selected_component
                lstSubstances.SelectionMode = SelectionMode.None
            Case Value.Substance
                lblOrdinateComment.Text = "Select the substance from the list below."
                lstSubstances.SelectionMode = SelectionMode.One
                lstSubstances.SelectedIndex = selected_substance
                lstPhases.SelectionMode = SelectionMode.None
                lstComponents.SelectionMode = SelectionMode.None
            Case Else
                lblOrdinateComment.Text = ""
                lstPhases.SelectionMode = SelectionMode.None
                lstComponents.SelectionMode = SelectionMode.None
                lstSubstances.SelectionMode = SelectionMode.None
        End Select

        'Decide whether to show focus component combo box
        If (selected_value = Value.SubstancesAll _
            Or selected_value = Value.PhasesAll) _
            Or selected_value = Value.PartialPressureGas Then
            chkFocusComponent.Show()
            cmbFocusComponent.Show()
        End If

        'Check if the selected phase has phase volume
        CheckSelectedPhaseHasVolume()

    End Sub

    'This checks if the selected phase is set as one having volume
    Private Sub lstPhases_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstPhases.SelectedIndexChanged
        ' The check runs before the index is stored. If the check moves the selection, the nested
        ' event stores the new index, and this line then stores the same value again.
        CheckSelectedPhaseHasVolume()
        selected_phase = lstPhases.SelectedIndex
    End Sub

    ''' <summary>
    ''' When Volume or Density is plotted per phase and the selected phase has no volume, this moves
    ''' the selection to the first present phase that has one. 'Phase' is offered for these
    ''' properties only when has_volume is True, so such a phase exists and the loop stops on it.
    ''' </summary>
    Private Sub CheckSelectedPhaseHasVolume()
        'Phase volume is what we want, otherwise we cannot plot volume or density.
        If (cmbOrdinateProperty.SelectedItem.ToString = ordinate_text(Ordinate.Volume) _
            Or cmbOrdinateProperty.SelectedItem.ToString = ordinate_text(Ordinate.Density)) _
            And cmbOrdinateValue.SelectedItem.ToString = value_text(Value.Phase) Then

            'Deselect the phase selection if it's not the one with a volume
            Dim selected_index As Integer = System.Array.IndexOf(phase_name_display, lstPhases.SelectedItem.ToString)
            ' selected_index is a phase number, not a listbox index. Setting SelectedItem below
            ' raises lstPhases_SelectedIndexChanged, which runs this check again; it then passes
            ' and stores the new index.
            If Not phase_has_volume(selected_index) Then
                Dim i As Integer

                'Set selection to the first phase with volume if there is any
                For i = 1 To num_phases
                    If phase_has_volume(i) And phase_present(i) Then Exit For
                Next i

                'Assign the phase with volume to the selected item in lstphases
                lstPhases.SelectedItem = phase_name_display(i)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Stores the listbox index for later restoring. Every component is listed, so this index
    ''' equals the component number minus 1.
    ''' </summary>
    Private Sub lstComponents_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstComponents.SelectedIndexChanged
        selected_component = lstComponents.SelectedIndex
    End Sub

    ''' <summary>
    ''' Stores a listbox index, which may differ from the substance number because only substances
    ''' in present phases are listed.
    ''' </summary>
    Private Sub lstSubstances_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstSubstances.SelectedIndexChanged
        selected_substance = lstSubstances.SelectedIndex
    End Sub

    ''' <summary>
    ''' Log and reciprocal exclude each other on each axis: checking one clears the other. The event
    ''' then raised by the cleared box does nothing, because that box is unchecked.
    ''' </summary>
    Private Sub chkOrdinateLog_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkOrdinateLog.CheckedChanged
        If chkOrdinateLog.Checked Then
            chkOrdinateReciprocal.Checked = False
        End If
    End Sub

    Private Sub chkOrdinateRecip_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkOrdinateReciprocal.CheckedChanged
        If chkOrdinateReciprocal.Checked Then
            chkOrdinateLog.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The min/max boxes are editable only while Auto is cleared, which matches RunMELBEMEX writing
    ''' limits only in that case.
    ''' </summary>
    Private Sub chkOrdinateLimitAuto_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkOrdinateLimitAuto.CheckedChanged
        If chkOrdinateLimitAuto.Checked Then
            txtOrdinateLimitMax.Enabled = False
            txtOrdinateLimitMin.Enabled = False
        Else
            txtOrdinateLimitMax.Enabled = True
            txtOrdinateLimitMin.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same exclusivity as the ordinate pair, applied to the abscissa checkboxes.
    ''' </summary>
    Private Sub chkAbscissaLog_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAbscissaLog.CheckedChanged
        If chkAbscissaLog.Checked Then
            chkAbscissaReciprocal.Checked = False
        End If
    End Sub

    Private Sub chkAbscissaRecip_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAbscissaReciprocal.CheckedChanged
        If chkAbscissaReciprocal.Checked Then
            chkAbscissaLog.Checked = False
        End If
    End Sub

    Private Sub chkAbscissaLimitAuto_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAbscissaLimitAuto.CheckedChanged
        If chkAbscissaLimitAuto.Checked Then
            txtAbscissaLimitMax.Enabled = False
            txtAbscissaLimitMin.Enabled = False
        Else
            txtAbscissaLimitMax.Enabled = True
            txtAbscissaLimitMin.Enabled = True
        End If
    End Sub

#End Region

End Class
