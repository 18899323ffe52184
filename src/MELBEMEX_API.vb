Imports System.Text
Imports System.Runtime.InteropServices

Public NotInheritable Class MELBEMEX_API

#Region "Declarations"

#Region "Private variables"

    ''' <summary>
    ''' Filled by MT_VERSION in Initialise, and 0 until then.
    ''' </summary>
    Private Shared ver_major As Integer
    Private Shared ver_minor As Integer
    Private Shared ver_build As Integer
    Private Shared ver_revision As Integer
    ''' <summary>
    ''' dll_filename and dll_filedate come from the loaded module list; dll_linkdate comes from
    ''' MT_VERSION.
    ''' </summary>
    Private Shared dll_linkdate, dll_filedate, dll_filename As String

    ' temporary variables - passed to and from the C++ dll

    Private Shared TempPhaseName As StringBuilder
    ''' <summary>
    ''' These buffers are sized in Initialise from the lengths the DLL reports, and are Nothing
    ''' until then. Every caller shares them, so each wrapper copies the text out with ToString
    ''' before the next DLL call reuses the buffer.
    ''' </summary>
    Private Shared TempCompName As StringBuilder
    Private Shared TempSubstanceName As StringBuilder
    Private Shared CompNameLen, PhaseNameLen, SubstanceNameLen As Integer
    ''' <summary>
    ''' True only after INITIALISE_MELBEMEX_DLL has returned 0.
    ''' </summary>
    Private Shared IsInitialised As Boolean = False

#End Region

    ' temporary string buffers used to pass information back from DLL
    Private Shared TempString As New StringBuilder(New String(" "c, 100))
    ''' <summary>
    ''' The buffer is filled with spaces so that Length gives the capacity handed to the DLL; the
    ''' trailing padding is trimmed on return. Only GetError uses this buffer.
    ''' </summary>
    Private Shared TempString200 As New StringBuilder(New String(" "c, 200))
    ''' <summary>
    ''' 260 characters, the Windows MAX_PATH length. GetGphFileName and LogFileName share this
    ''' buffer.
    ''' </summary>
    Private Shared TempStringFile As New StringBuilder(New String(" "c, 260))

    Public Shared CalculationInProgress As Boolean = False

#Region "MELBEMEX DLL Imported functions"

#Region "Initialisation"

    ''' <summary>
    ''' Every import uses Cdecl. Parameter types, order and ByRef/ByVal must match the DLL's exports
    ''' exactly, because a mismatch is not detected at compile time and corrupts the call. String
    ''' arguments are input only; StringBuilder arguments are buffers the DLL writes into, with
    ''' their length passed alongside.
    ''' </summary>
    <DllImport("melbemex_studio.dll", EntryPoint:="get_permit_info", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub GET_PERMIT_INFO(ByVal ComputerType As StringBuilder, ByVal ComputerTypeLength As Integer, ByVal UserID As StringBuilder, _
        ByVal UserIDLength As Integer, ByVal ComputerName As StringBuilder, ByVal ComputerNameLength As Integer)
    End Sub

    <DllImport("melbemex_studio.dll", EntryPoint:="get_adapter_info", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub GET_ADAPTER_INFO(ByRef Number As Integer, ByVal AdapterAddress As StringBuilder, _
             ByVal AddrLength As Integer, ByVal AdapterDescription As StringBuilder, ByVal DescLength As Integer, _
             ByVal AdapterIPAddress As StringBuilder, ByVal IPAddrLength As Integer)
    End Sub

    ' Get the maximum lengths of component, phase and substance names.
    <DllImport("melbemex_studio.dll", EntryPoint:="get_item_name_lengths", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub GetItemNameLengths(ByRef CompNameLen As Integer, ByRef PhaseNameLen As Integer, ByRef SubstanceNameLen As Integer)
    End Sub

#End Region

#Region "General Data - get Functions"

    ' Functions to get general information from MT.

    ' Get the number of potential "creating" components - this may be greater than the number used in any particular problem
    ' (i.e. there may also be reciprocal salts etc.

    <DllImport("melbemex_studio.dll", EntryPoint:="num_components", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function NumComponents() As Integer
    End Function

    ' Get the component number from the name (initial classification number)

    <DllImport("melbemex_studio.dll", EntryPoint:="component_number", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function ComponentNumber(ByVal CompName As String, ByVal CompNameLen As Integer) As Integer
    End Function

    ' Get the name of the component given its number (initial classification number)

    <DllImport("melbemex_studio.dll", EntryPoint:="component_name", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub COMPONENT_NAME(ByVal CompName As StringBuilder, ByVal CompNameLen As Integer, _
            ByRef CompNum As Integer)
    End Sub

    ' Get the component status given its number

    <DllImport("melbemex_studio.dll", EntryPoint:="component_status", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function ComponentStatus(ByRef CompNum As Integer) As Integer
    End Function

    ' Get the amount of a component

    <DllImport("melbemex_studio.dll", EntryPoint:="component_amount", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function ComponentAmount(ByRef CompNum As Integer) As Double
    End Function

    ' Get the mass of a component
    <DllImport("melbemex_studio.dll", EntryPoint:="component_mass", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function ComponentMass(ByRef CompNum As Integer) As Double
    End Function

    ' Get the molar mass of a component
    <DllImport("melbemex_studio.dll", EntryPoint:="component_molar_mass", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function ComponentMolarMass(ByRef CompNum As Integer) As Double
    End Function

    ' Get the phase name of a component's reference phase

    <DllImport("melbemex_studio.dll", EntryPoint:="component_ref_phase_name", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub COMPONENT_REF_PHASE_NAME(ByVal RefPhase As StringBuilder, ByVal RefPhaseLen As Integer, _
            ByRef CompNum As Integer)
    End Sub

    ' Get the component reference state given its number (only applicable to stoichiometric compounds,
    ' not to elements)

    <DllImport("melbemex_studio.dll", EntryPoint:="component_reference", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function ComponentReference(ByRef CompNum As Integer) As Integer
    End Function

    ' Get the atomic mass of an element

    <DllImport("melbemex_studio.dll", EntryPoint:="element_atomic_mass", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Function ELEMENT_ATOMIC_MASS(ByVal ElementName As String, ElementNameLen As Integer) As Double
    End Function

    <DllImport("melbemex_studio.dll", EntryPoint:="num_phases", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function NumPhases(ByRef List As PhaseListType) As Integer
    End Function

    <DllImport("melbemex_studio.dll", EntryPoint:="phase_class", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function PhaseStatus(ByRef PhaseNum As Integer) As Integer
    End Function

    ' Get the Miscibility gap status of a phase
    ' 0 = normal phase
    ' <n> for a phase which is the nth of two or more miscibility gap phases

    <DllImport("melbemex_studio.dll", EntryPoint:="phase_misc", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function PhaseMisc(ByRef PhaseNum As Integer) As Integer
    End Function

    ' Get whether a phase is a stable or metastable 

    <DllImport("melbemex_studio.dll", EntryPoint:="phase_stable", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function PhaseStable(ByRef PhaseNum As Integer) As Boolean
    End Function

    ' Get the name of a phase

    <DllImport("melbemex_studio.dll", EntryPoint:="phase_name", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub PHASE_NAME(ByVal PhaseName As StringBuilder, ByVal PhaseNameLen As Integer, _
            ByRef PhaseNum As Integer, ByRef List As PhaseListType)
    End Sub

    ' Get the model and model number that a phase is using (the number indicates which model of 
    ' many may be applicable to a given phase)

    <DllImport("melbemex_studio.dll", EntryPoint:="phase_model", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Function PHASE_MODEL(ByRef PhaseNum As Integer, ByRef ModelNumber As Integer, _
            ByVal ModelName As StringBuilder, ByVal ModelNameLen As Integer) As Integer
    End Function

    ' Determine whether a system has a pressure dependence - true

    <DllImport("melbemex_studio.dll", EntryPoint:="phase_has_pressure", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function PhaseHasPressure(ByRef PhaseNum As Integer) As Boolean
    End Function

    ' Get the amount of a phase 

    <DllImport("melbemex_studio.dll", EntryPoint:="phase_amount", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function PhaseAmount(ByRef PhaseNum As Integer, ByRef CompNum As Integer, ByRef List As PhaseListType) As Double
    End Function

    ' Get the mass of a phase

    <DllImport("melbemex_studio.dll", EntryPoint:="phase_mass", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function PhaseMass(ByRef PhaseNum As Integer, ByRef CompNum As Integer, ByRef List As PhaseListType) As Double
    End Function


    ' Get the volume of a gas phase

    <DllImport("melbemex_studio.dll", EntryPoint:="gas_volume", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function GasVolume() As Double
    End Function

    ' Get the volume of a liquid, solid or ionic liquid phase

    <DllImport("melbemex_studio.dll", EntryPoint:="phase_volume", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function PhaseVolume(ByRef PhaseNum As Integer) As Double
    End Function

    ' Routine to convert a phase number in the INITIAL list to a phase number in the ACTIVE list.
    ' Returns zero if invalid or absent. 

    <DllImport("melbemex_studio.dll", EntryPoint:="phase_init_to_act", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function PhaseInitToAct(ByRef InitPhaseNum As Integer) As Integer
    End Function

    ' Routine to convert a phase number in the ACTIVE list to a phase number in the initial list.
    ' Note that this assumes that there are no absent phases above it, so should only be used AFTER
    ' calling ComputeEquilibrium to update the ACTIVE list.

    <DllImport("melbemex_studio.dll", EntryPoint:="phase_act_to_init", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function PhaseActToInit(ByRef ActPhaseNum As Integer) As Integer
    End Function

    ' Get the number of substances in a phase

    <DllImport("melbemex_studio.dll", EntryPoint:="num_species", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Function NUM_SUBSTANCES(ByRef PhaseNum As Integer, ByRef List As Integer) As Integer
    End Function

    ' Get the substance classification status

    <DllImport("melbemex_studio.dll", EntryPoint:="species_class", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function SubstanceStatus(ByRef SubstanceNum As Integer) As Integer
    End Function

    ' Get the name of a substance

    <DllImport("melbemex_studio.dll", EntryPoint:="species_name", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub SUBSTANCE_NAME(ByVal SubstanceName As StringBuilder, ByVal SubstanceNameLen As Integer, _
            ByRef SubstanceNum As Integer, ByRef List As PhaseListType)
    End Sub

    ' Get the amount of a substance in a phase

    <DllImport("melbemex_studio.dll", EntryPoint:="species_amount", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Function SUBSTANCE_AMOUNT(ByRef SubstanceNum As Integer, ByRef PhaseNum As Integer, ByRef List As Integer) As Double
    End Function

    ' Get the number of unaries in a phase

    <DllImport("melbemex_studio.dll", EntryPoint:="num_unaries", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Function NUM_UNARIES(ByRef PhaseNum As Integer) As Integer
    End Function

    ' Get the name of a unary

    <DllImport("melbemex_studio.dll", EntryPoint:="unary_name", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub UNARY_NAME(ByVal UnaryName As StringBuilder, ByVal NameLen As Integer, ByRef UnaryNum As Integer)
    End Sub

    ' Get the class (normal/MAC) of a unary

    <DllImport("melbemex_studio.dll", EntryPoint:="unary_class", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function UnaryClass(ByRef UnaryNum As Integer) As Integer
    End Function

    ' Get the unary source (database where unary was taken from)

    <DllImport("melbemex_studio.dll", EntryPoint:="get_unary_source", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub GET_UNARY_SOURCE(ByRef UnaryNum As Integer, ByVal UnaryName As StringBuilder, ByVal NameLen As Integer)
    End Sub

    ' For a unary, get its minimum temperature, maximum temperature, phase number on input (stable phase)

    <DllImport("melbemex_studio.dll", EntryPoint:="unary_tmin", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function UnaryTMin(ByRef UnaryNum As Integer) As Double
    End Function

    <DllImport("melbemex_studio.dll", EntryPoint:="unary_tmax", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function UnaryTMax(ByRef UnaryNum As Integer) As Double
    End Function

    <DllImport("melbemex_studio.dll", EntryPoint:="unary_phase_num", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function UnaryPhaseNum(ByRef UnaryNum As Integer) As Integer
    End Function

#End Region

#Region "General data - get routines"

    ' Get the system temperature

    <DllImport("melbemex_studio.dll", EntryPoint:="temperature", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function Temperature() As Double
    End Function

    ' Get the system pressure

    <DllImport("melbemex_studio.dll", EntryPoint:="pressure", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function Pressure() As Double
    End Function

    ' Get the system volume and properties (not settable)

    <DllImport("melbemex_studio.dll", EntryPoint:="system_volume", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function SystemVolume() As Double
    End Function

    <DllImport("melbemex_studio.dll", EntryPoint:="system_gibbs_energy", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function SystemGibbsEnergy() As Double
    End Function

    <DllImport("melbemex_studio.dll", EntryPoint:="system_enthalpy", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function SystemEnthalpy() As Double
    End Function

    <DllImport("melbemex_studio.dll", EntryPoint:="system_entropy", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function SystemEntropy() As Double
    End Function

    <DllImport("melbemex_studio.dll", EntryPoint:="system_amount", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function SystemAmount() As Double
    End Function

    <DllImport("melbemex_studio.dll", EntryPoint:="system_mass", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function SystemMass() As Double
    End Function

#End Region

#Region "Computation"

    ' Perform the main equilibrium calculation

    <DllImport("melbemex_studio.dll", EntryPoint:="compute_equilibrium", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub ComputeEquilibrium()
    End Sub

    <DllImport("melbemex_studio.dll", EntryPoint:="store_plot", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub StorePlot(ByRef CalculationNumber As Integer)
    End Sub

#End Region

#Region "Set general attributes"

    ' Set the system temperature

    <DllImport("melbemex_studio.dll", EntryPoint:="set_temperature", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetTemperature(ByRef Temperature As Double)
    End Sub

    ' Set the system pressure

    <DllImport("melbemex_studio.dll", EntryPoint:="set_pressure", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetPressure(ByRef Pressure As Double)
    End Sub

    ' Set or change the volume of gas - set it to a negative amount whenever it is
    ' desired that the volume of gas should not be allowed to vanish when the calculation is repeated

    <DllImport("melbemex_studio.dll", EntryPoint:="set_volume_of_gas", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetGasVolume(ByRef GasVolume As Double)
    End Sub

    ' Set the system volume

    <DllImport("melbemex_studio.dll", EntryPoint:="set_system_volume", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetSystemVolume(ByRef SystemVolume As Double)
    End Sub

    ' Set the system enthalpy - only valid for certain calculations

    <DllImport("melbemex_studio.dll", EntryPoint:="set_system_enthalpy", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetSystemEnthalpy(ByRef SystemEnthalpy As Double)
    End Sub

    ' Function to set the temperature class

    <DllImport("melbemex_studio.dll", EntryPoint:="set_temperature_class", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub SET_TEMPERATURE_CLASS(ByRef TemperatureClass As Integer)
    End Sub

    ' Function to set the pressure class

    <DllImport("melbemex_studio.dll", EntryPoint:="set_pressure_class", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetPressureClass(ByRef PressureClass As Integer)
    End Sub

    <DllImport("melbemex_studio.dll", EntryPoint:="set_comp_type", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub SET_COMP_TYPE(ByRef type As Integer)
    End Sub

#End Region

#Region "Set or change data about components"

    ' Function to set the amount of the given component (if set to -1,
    ' it will later be recalculated from the given mass)

    <DllImport("melbemex_studio.dll", EntryPoint:="set_component_amount", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetComponentAmount(ByRef CompNum As Integer, ByRef Amount As Double)
    End Sub

    ' Function to set the mass of the given component

    <DllImport("melbemex_studio.dll", EntryPoint:="set_component_mass", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetComponentMass(ByRef CompNum As Integer, ByRef Mass As Double)
    End Sub

    ' Function to set the component status to code: ABSENT, NORMAL, DEPENDENT

    <DllImport("melbemex_studio.dll", EntryPoint:="set_component_status", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetComponentStatus(ByRef CompNum As Integer, ByRef Status As Status)
    End Sub

    ' Function to set the reference number of the given component

    <DllImport("melbemex_studio.dll", EntryPoint:="set_component_reference", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetComponentReference(ByRef CompNum As Integer, ByRef Reference As Integer)
    End Sub

#End Region

#Region "Set or change data about phases and substances"

    ' Function to set the phase status, given its number 

    <DllImport("melbemex_studio.dll", EntryPoint:="set_phase_class", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetPhaseStatus(ByRef PhaseNum As Integer, ByRef Status As Status)
    End Sub

    ' Function to set the miscibility gap status of a given phase

    <DllImport("melbemex_studio.dll", EntryPoint:="set_phase_misc", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetPhaseMisc(ByRef PhaseNum As Integer, ByRef MiscGaps As Integer)
    End Sub

    ' Function to set the status of a substance in a given phase
    ' The phase number in the INITIAL list is needed for an independent substances in a phase.

    <DllImport("melbemex_studio.dll", EntryPoint:="set_species_class", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetSubstanceStatus(ByRef SubstanceNum As Integer, ByRef Status As Status)
    End Sub

#End Region

#Region "Ranges and groups functions"

    ' Function to create a composition group, given its name 

    <DllImport("melbemex_studio.dll", EntryPoint:="create_composition_group", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub CREATE_COMPOSITION_GROUP(ByVal GroupName As String, ByVal GroupNameLen As Integer, ByRef GroupNum As Integer)
    End Sub

    ' Function to set the composition of a component in a given composition group
    ' If group number is set to -1, it will create a default group for this component

    <DllImport("melbemex_studio.dll", EntryPoint:="set_group_composition", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetGroupComposition(ByRef GroupNum As Integer, ByRef CompNum As Integer, ByRef Composition As Double)
    End Sub

    ' Function to set the composition range (as fraction of first group)
    ' If either group number is set to -1, it will create a default group for this component

    <DllImport("melbemex_studio.dll", EntryPoint:="range_composition", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub RangeComposition(ByRef Group1 As Integer, ByRef Group2 As Integer, ByRef Accuracy As Double)
    End Sub

    ' Function to set the number of steps versus composition (between two groups)
    ' If NumSteps is set to 0 less than 2, it will put back to the default (99 steps)

    <DllImport("melbemex_studio.dll", EntryPoint:="set_number_of_group_steps", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetNumberOfGroupSteps(ByRef NumSteps As Integer)
    End Sub

    ' Function to set the temperature step

    <DllImport("melbemex_studio.dll", EntryPoint:="set_temperature_range", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetTemperatureRange(ByRef StartTemp As Double, ByRef EndTemp As Double, ByRef Tol As Double)
    End Sub

    ' Function to get the system resize factor

    <DllImport("melbemex_studio.dll", EntryPoint:="system_resize", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function SystemResize() As Double
    End Function

#End Region

#Region "Options Functions"

    ' Function to get the option value at the initial point of the option 

    <DllImport("melbemex_studio.dll", EntryPoint:="init_point_option", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function InitPointOption() As Integer
    End Function

    ' Function to get the maximum number of stages of a gas run required, as set with the setstages option

    <DllImport("melbemex_studio.dll", EntryPoint:="stages_required", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function StagesRequired() As Integer
    End Function

#End Region

#Region "Options procedures"

    ' Function to set the system resize factor

    <DllImport("melbemex_studio.dll", EntryPoint:="set_system_resize", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetSystemResize(ByRef SystemResize As Double)
    End Sub

    ' Function to set the initial point option

    <DllImport("melbemex_studio.dll", EntryPoint:="set_init_point_option", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetInitPointOption(ByRef InitPoint As Integer)
    End Sub

    ' Option to set the number of stages of a gas run required

    <DllImport("melbemex_studio.dll", EntryPoint:="set_stages_required", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetStagesRequired(ByRef StagesRequired As Integer)
    End Sub

    ' Option to refine node positions

    <DllImport("melbemex_studio.dll", EntryPoint:="set_refine_nodes", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetRefineNodes(ByRef RefineNodes As Boolean)
    End Sub

    ' Option to set the amount of output

    <DllImport("melbemex_studio.dll", EntryPoint:="set_print_level", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub SetPrintLevel(ByRef PrintLevel As Integer)
    End Sub

#End Region

#Region "Constants from dimensioning"

    ' Get the total number of possible phases

    <DllImport("melbemex_studio.dll", EntryPoint:="max_phases", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function MaxPhases() As Integer
    End Function

    ' Get the maximum possible number of substances in any phase
    <DllImport("melbemex_studio.dll", EntryPoint:="max_species", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function MaxSubstances() As Integer
    End Function

    ' Get the maximum number of data points used for the binary diagram - total number of nodes by stages
    <DllImport("melbemex_studio.dll", EntryPoint:="max_points", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function MaxPoints() As Integer
    End Function

#End Region

#Region "Results Files"

    ' Open a MELBEMEX MPI file

    <DllImport("melbemex_studio.dll", EntryPoint:="open_mpi_file", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub OPEN_MPI_FILE(ByVal mpiName As String, ByVal mpiNameLen As Integer, _
                                     ByVal mprName As String, ByVal mprNameLen As Integer, ByRef ErrFlag As Integer)
    End Sub

    ' Function to close an MELBEMEX MPR file (the C++ file handle)

    <DllImport("melbemex_studio.dll", EntryPoint:="close_results_file", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub CloseResultsFile()
    End Sub

    ' Write a message to the log file

    <DllImport("melbemex_studio.dll", EntryPoint:="write_to_log_file", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub WRITE_TO_LOG_FILE(ByVal Message As String, ByVal MessageLen As Integer)
    End Sub

    <DllImport("melbemex_studio.dll", EntryPoint:="log_file", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Function LOG_FILE() As Integer
    End Function

    <DllImport("melbemex_studio.dll", EntryPoint:="log_file_name", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub LOG_FILE_NAME(ByVal Name As StringBuilder, ByVal NameLength As Integer)
    End Sub

#End Region

#Region "Initialisation/Deinitialisation"

    <DllImport("melbemex_studio.dll", EntryPoint:="initialise_melbemex_dll", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Function INITIALISE_MELBEMEX_DLL(ByRef AppCode As Integer, ByVal prefpath As String, ByVal prefpathlen As Integer, _
        ByVal logpath As String, ByVal logpathlen As Integer, ByVal dbpath As String, ByVal dbpathlen As Integer) As Integer
    End Function

    ' To de-initialise the DLL - NB don't forget to call deinitialise
    ' common and specialised DLL's will be affected.  Simply a method
    ' to ensure that data is written to disk etc.

    <DllImport("melbemex_studio.dll", EntryPoint:="deinitialise_melbemex", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub DeInitialiseMELBEMEX()
    End Sub

#End Region

#Region "Version and permit information"

    <DllImport("melbemex_studio.dll", EntryPoint:="permit_info", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub PERMIT_INFO(ByVal ProjectOfficer As StringBuilder, _
                                   ByVal ProjectOfficerLength As Integer, _
                                   ByVal Organisation As StringBuilder, _
                                   ByVal OrganisationLength As Integer, _
                                   ByVal ExpiryDate As StringBuilder, _
                                   ByVal ExpiryDateLength As Integer, _
                                   ByVal Contract As StringBuilder, _
                                   ByVal ContractLength As Integer)
    End Sub

    <DllImport("melbemex_studio.dll", EntryPoint:="mt_version", CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Sub MT_VERSION(ByRef Major As Integer, ByRef Minor As Integer, ByRef Build As Integer, ByRef Revision As Integer, _
                 ByVal Version As StringBuilder, ByVal VersLen12 As Integer, ByVal Copyright As StringBuilder, ByVal CopyLen22 As Integer, _
                 ByVal BuildDate As StringBuilder, ByVal BuildDateLen10 As Integer, ByVal BuildTime As StringBuilder, ByVal BuildTimeLen5 As Integer, _
                 ByRef BuildType As Integer, ByVal OpSys As StringBuilder, ByVal OpSysLen10 As Integer)
    End Sub

#End Region

#Region "Database handling"

    ' Get the number of available databases

    <DllImport("melbemex_studio.dll", EntryPoint:="mt_no_available_dbases", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function MT_NO_AVAILABLE_DBASES() As Integer
    End Function

    ' Get the name a particular database
    <DllImport("melbemex_studio.dll", EntryPoint:="mt_query_available_dbase", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function MT_QUERY_AVAILABLE_DBASE(ByVal DBName As StringBuilder, ByVal DBNameLen As Integer) As Integer
    End Function

    ' Return the title of a particular database
    <DllImport("melbemex_studio.dll", EntryPoint:="mt_title_available_dbase", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub MT_TITLE_AVAILABLE_DBASE(ByVal DBTitle As StringBuilder, ByVal DBTitleLen As Integer, ByRef DBNum As Integer)
    End Sub

    ' Return the name of a particular database
    <DllImport("melbemex_studio.dll", EntryPoint:="mt_name_available_dbase", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub MT_NAME_AVAILABLE_DBASE(ByVal DBName As StringBuilder, ByVal DBNameLen As Integer, ByRef DBNum As Integer)
    End Sub

    ' Add a database to the list of available ones

    <DllImport("melbemex_studio.dll", EntryPoint:="mt_add_available_dbase", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub MT_ADD_AVAILABLE_DBASE(ByVal DBFileName As StringBuilder, ByVal DBFileNameLen As Integer, ByRef ErrMessUnit As Integer, ByRef ErrFlag As Integer)
    End Sub

    ' Get the number of databases on the chosen list

    <DllImport("melbemex_studio.dll", EntryPoint:="mt_no_chosen_dbases", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function MT_NO_CHOSEN_DBASES() As Integer
    End Function

    ' Get the name of a particular database
    <DllImport("melbemex_studio.dll", EntryPoint:="mt_query_chosen_dbase", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Function MT_QUERY_CHOSEN_DBASE(ByVal DBName As StringBuilder, ByVal DBNameLen As Integer) As Integer
    End Function

    ' Return the name of a particular database
    <DllImport("melbemex_studio.dll", EntryPoint:="mt_name_chosen_dbase", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub MT_NAME_CHOSEN_DBASE(ByVal DBName As StringBuilder, ByVal DBNameLen As Integer, ByRef DBNum As Integer)
    End Sub

    ' Add a database to the list of chosen ones
    <DllImport("melbemex_studio.dll", EntryPoint:="mt_add_chosen_dbase", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub MT_ADD_CHOSEN_DBASE(ByVal DBName As StringBuilder, ByVal DBNameLen As Integer, ByRef Position As Integer, _
            ByRef ErrFlag As Integer)
    End Sub

    <DllImport("melbemex_studio.dll", EntryPoint:="mt_add_chosen_dbase_num", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub MT_ADD_CHOSEN_DBASE_NUM(ByRef DBNum As Integer, ByRef Position As Integer, _
            ByRef ErrFlag As Integer)
    End Sub

    ' Remove a dbase from list of chosen ones
    <DllImport("melbemex_studio.dll", EntryPoint:="mt_remove_chosen_dbase", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub MT_REMOVE_CHOSEN_DBASE(ByVal DBName As StringBuilder, ByVal DBNameLen As Integer, ByRef ErrFlag As Integer)
    End Sub

    ' Clear all databases from list of chosen ones

    <DllImport("melbemex_studio.dll", EntryPoint:="mt_clear_chosen_dbase_list", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub MT_CLEAR_CHOSEN_DBASE_LIST()
    End Sub

    ' Search for a system in the selected databases ;
    <DllImport("melbemex_studio.dll", EntryPoint:="mt_search_for_system", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub MT_SEARCH_FOR_SYSTEM(ByVal SystemName As StringBuilder, ByVal SystemNameLen As Integer, ByRef ErrPos As Integer, ByRef ErrFlag As Integer)
    End Sub

#End Region

#Region "File reading and writing"

    <DllImport("melbemex_studio.dll", EntryPoint:="mt_save_mpi_file", CallingConvention:=CallingConvention.Cdecl)>
    Public Shared Sub MT_SAVE_MPI_FILE(ByVal DataFile As String, ByVal DataFileLen As Integer, ByRef ErrFlag As Integer)
    End Sub

#End Region

#End Region

#End Region

    ''' <summary>
    ''' No instances are created; every member is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

#Region "Constants and Enums"

    Public Const Undefined As Double = -1234567.0#

#End Region

#Region "Version Information"

    ''' <summary>
    ''' Reads the fields filled by Initialise. Before it runs, the numbers are 0 and the date part
    ''' of FullName is empty.
    ''' </summary>
    Public NotInheritable Class Version
        Public Shared ReadOnly Property FullName() As String
            Get
                Return String.Format("MELBEMEX DLL Version {0}.{1}.{2}.{3} ({4})", ver_major, ver_minor, ver_build, ver_revision, dll_filedate)
            End Get
        End Property

        Public Shared ReadOnly Property Major() As Integer
            Get
                Return ver_major
            End Get
        End Property

        Public Shared ReadOnly Property Minor() As Integer
            Get
                Return ver_minor
            End Get
        End Property

        Public Shared ReadOnly Property Build() As Integer
            Get
                Return ver_build
            End Get
        End Property

        Public Shared ReadOnly Property Revision() As Integer
            Get
                Return ver_revision
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Permit details are loaded on first access to any property and are not re-read afterwards.
    ''' </summary>
    Public NotInheritable Class Licence
        Private Shared initialised As Boolean = False
        Private Shared projoff, organ, expdate, contract As String

        ''' <summary>
        ''' Reads all four permit strings in one call and caches them. The flag is set only after
        ''' the call returns, so a call that throws is retried on the next access. The buffer sizes
        ''' of 50, 80, 20 and 30 are the lengths the DLL is given.
        ''' </summary>
        Private Shared Sub initialise()
            If Not initialised Then
                Dim ProjectOfficerStr As New StringBuilder(New String(" "c, 50))
                Dim OrganisationStr As New StringBuilder(New String(" "c, 80))
                Dim ExpiryDateStr As New StringBuilder(New String(" "c, 20))
                Dim ContractStr As New StringBuilder(New String(" "c, 30))

                Call MELBEMEX_API.PERMIT_INFO(ProjectOfficerStr, ProjectOfficerStr.Length, _
                                            OrganisationStr, OrganisationStr.Length, _
                                            ExpiryDateStr, ExpiryDateStr.Length, _
                                            ContractStr, ContractStr.Length)

                projoff = ProjectOfficerStr.ToString().Trim()
                organ = OrganisationStr.ToString().Trim()
                expdate = ExpiryDateStr.ToString().Trim()
                contract = ContractStr.ToString().Trim()
                initialised = True
            End If

        End Sub

        Public Shared ReadOnly Property ProjectOfficer() As String
            Get
                If Not initialised Then initialise()
                Return projoff
            End Get
        End Property

        Public Shared ReadOnly Property Organisation() As String
            Get
                If Not initialised Then initialise()
                Return organ
            End Get
        End Property

        Public Shared ReadOnly Property ExpiryDate() As String
            Get
                If Not initialised Then initialise()
                Return expdate
            End Get
        End Property

        Public Shared ReadOnly Property ContractNum() As String
            Get
                If Not initialised Then initialise()
                Return contract
            End Get
        End Property

    End Class

#End Region

#Region "DLL Calculation Functions"

    Public NotInheritable Class DLLFuncs

#Region "Error handling"

        ' Return the number of errors/warnings encountered in the DLL so far, to check for successful completion

        <DllImport("melbemex_studio.dll", EntryPoint:="total_errors", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Function TOTAL_ERRORS() As Integer
        End Function

        ' Get the next error message

        <DllImport("melbemex_studio.dll", EntryPoint:="get_error", CallingConvention:=CallingConvention.Cdecl)>
        Private Shared Sub GET_ERROR(ByVal ErrorMessage As StringBuilder, ByVal ErrorMessageLen As Integer)
        End Sub

        ' Return the number of errors in the DLL so far, to check for successful completion

        <DllImport("melbemex_studio.dll", EntryPoint:="number_of_errors", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Function NUMBER_OF_ERRORS() As Integer
        End Function

        ' Return the number of warnings in the DLL so far, to check for successful completion

        <DllImport("melbemex_studio.dll", EntryPoint:="number_of_warnings", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Function NUMBER_OF_WARNINGS() As Integer
        End Function

        <DllImport("melbemex_studio.dll", EntryPoint:="init_error", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub INIT_ERROR()
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="write_error", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub WRITE_ERROR()
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="log_error", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub LOG_ERROR(ByRef OutputUnit As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="test_error", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Function TEST_ERROR(ByRef ErrorNumber As Integer) As Boolean
        End Function

        <DllImport("melbemex_studio.dll", EntryPoint:="user_abort", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Function USER_ABORT() As Boolean
        End Function

#End Region

#Region "Action Codes"

        ' Set up which menu to use

        <DllImport("melbemex_studio.dll", EntryPoint:="sgumen", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub SGUMEN(ByRef MenuNumber As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="mtoptn", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub MELBEMEX_OPTION(ByVal OptionString As String, ByVal OptionStringLen As Integer)
        End Sub

#End Region

#Region "Functions for Calculation of the Isothermal sections of the ternary phase diagram"

        <DllImport("melbemex_studio.dll", EntryPoint:="newisosetup_x_t", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub NEWISOSETUP_X_T()
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="newisosetup", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub NEWISOSETUP(ByRef IFail As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="newisoedges", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub NEWISOEDGES(ByRef NumEdges As Integer, ByRef IFail As Integer)
        End Sub

        ''' <summary>
        ''' Composition and temperature are exchanged as 4-byte Single here, whereas other calls use
        ''' Double. Changing the declared type changes which bytes the DLL reads and writes.
        ''' </summary>
        <DllImport("melbemex_studio.dll", EntryPoint:="newisofirstpoint", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub NEWISOFIRSTPOINT(ByRef LineNumber As Integer, ByRef SubLineNumber As Integer, _
                ByRef EntryCode As Integer, ByRef ExitCode As Integer, ByRef CompositionValue As Single, _
                ByRef TemperatureValue As Single, ByRef ZeroPhaseNumber As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="newisonextpoint", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub NEWISONEXTPOINT(ByRef LineNumber As Integer, ByRef SubLineNumber As Integer, _
                ByRef EntryCode As Integer, ByRef ExitCode As Integer, ByRef CompositionValue As Single, _
                ByRef TemperatureValue As Single, ByRef ErrCode As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="newnewisopart6", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub NEWNEWISOPART6(ByRef EntryCode As Integer, ByRef ExitCode As Integer, ByRef LineNumber As Integer, ByRef SubLineNumber As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="newisoextrappoints", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub NEWISOEXTRAPPOINTS(ByRef EntryExtra As Integer, ByRef ExitExtra As Integer, ByRef CompVal As Single, ByRef TempVal As Single)
        End Sub

        ''' <summary>
        ''' ByRef Boolean arguments are marshalled by default as a 4-byte Win32 BOOL.
        ''' </summary>
        <DllImport("melbemex_studio.dll", EntryPoint:="newisospitout", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub NEWISOSPITOUT(ByRef ExitCode4 As Integer, ByRef FirstSpit As Boolean, ByRef CompVal As Single, ByRef TempVal As Single, _
                ByRef MoreSpit As Boolean, ByRef NewSpitSet As Boolean, ByRef LineNumber As Integer, ByRef ActivePhaseNumber As Integer, ByRef CurveNumber As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="newisosticks2", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub NEWISOSTICKS2(ByRef EntryStick As Integer, ByRef ExitStick As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="newisosticks3", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub NEWISOSTICKS3(ByRef EntryStick As Integer, ByRef ExitStick As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="newisospitoutsticks2", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub NEWISOSPITOUTSTICKS2(ByRef NewSpitSet As Boolean, ByRef CompVal As Single, ByRef TempVal As Single, ByRef MoreSpit As Boolean, ByRef LineNumber As Integer, ByRef ActivePhaseNumber As Integer, ByRef CurveNumber As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="givejpoint", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub GIVEJPOINT(ByRef JPoint As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="newisorestartpoint", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub NEWISORESTARTPOINT(ByRef ExitRestart As Integer, ByRef CompVal As Single, ByRef TempVal As Single)
        End Sub

#End Region

#Region "Gtemp Options "

        <DllImport("melbemex_studio.dll", EntryPoint:="initialise_multiphase", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub INITIALISE_MULTIPHASE()
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="step_temperature", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub STEP_TEMPERATURE(ByRef TEMP_MIN As Double, ByRef TEMP_MAX As Double, ByRef TEMP_STEP As Double)
        End Sub

#End Region

#Region "Gph Module"

        ' First, initialisation and options

        <DllImport("melbemex_studio.dll", EntryPoint:="mt_set_module", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub MT_SET_MODULE(ByRef MODULE_NUM As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="mt_get_gph_file_name", CallingConvention:=CallingConvention.Cdecl)>
        Private Shared Sub MT_GET_GPH_FILE_NAME(ByVal GPH_Filename As StringBuilder, ByVal Len As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="initialise_gph_settings", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub INITIALISE_GPH_SETTINGS()
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="set_temperature_extra", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub SET_TEMPERATURE_EXTRA(ByRef Temp As Double)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="set_gph_file_root", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub SET_GPH_FILE_ROOT(ByVal FileRoot As String, ByVal FileRootLen As Integer)
        End Sub

        <DllImport("melbemex_studio.dll", EntryPoint:="set_gph_units", CallingConvention:=CallingConvention.Cdecl)>
        Public Shared Sub SET_GPH_UNITS(ByRef Prop As Integer, ByRef Unit As Integer)
        End Sub

#End Region

        Private Sub New()
        End Sub

        Public Shared Function GetError() As String
            ' Reads the next message into the shared 200-character buffer, whose length is what
            ' the DLL is given. The trimmed copy is returned, so the buffer can be reused by the
            ' next call.
            GET_ERROR(MELBEMEX_API.TempString200, MELBEMEX_API.TempString200.Length)
            Return MELBEMEX_API.TempString200.ToString.Trim
        End Function

        Public Shared Function GetGphFileName() As String
            MT_GET_GPH_FILE_NAME(MELBEMEX_API.TempStringFile, MELBEMEX_API.TempStringFile.Length)
            Return MELBEMEX_API.TempStringFile.ToString.Trim
        End Function

    End Class

#End Region

#Region "Public DLL functions"

    Private Shared comp_info_initialised As Boolean = False
    Private Shared num_adapters As Integer
    ''' <summary>
    ''' Indices run from 0 to 20, and entries start at 1, so at most 20 adapters fit.
    ''' </summary>
    Private Shared adapter_addresses(20), adapter_descriptions(20), adapter_ip_addresses(20) As String
    Private Shared comp_type, user_id, comp_name As String


    ''' <summary>
    ''' Prepares for a MELBEMEX calculation.  This is only done when the first calculation is done.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function Initialise(ByVal PrefixPath As String, ByVal LogPath As String, ByVal DatabasePath As String) As Integer

        Dim ErrFlag As Integer

        Dim PrefPath As String = MELBEMEX_API.VerifyPath(PrefixPath)
        Dim LogF As String = MELBEMEX_API.VerifyPath(LogPath)
        Dim DbasePath As String = MELBEMEX_API.VerifyPath(DatabasePath)

        ' Ensure the "log" directory exists for storing log files.
        ' An empty log path is passed on as " ", and no folder is made for it.
        If LogF <> " " AndAlso Not IO.Directory.Exists(LogF) Then IO.Directory.CreateDirectory(LogF)
        Dim AppN As Integer = 34236519
        ErrFlag = -100

        ' Only a missing DLL is caught here; any other exception from the call propagates to the
        ' caller.
        Try
            ErrFlag = INITIALISE_MELBEMEX_DLL(AppN, PrefPath, PrefPath.Length, LogF, LogF.Length, DbasePath, DbasePath.Length)

        Catch ex As DllNotFoundException
            Dim appPath As String = System.Environment.GetCommandLineArgs(0)
            ' For an absolute executable path, GetDirectoryName is already rooted, so Combine
            ' returns it unchanged.
            Dim appDir As String = IO.Path.Combine(IO.Path.GetPathRoot(appPath), IO.Path.GetDirectoryName(appPath))
            Utils.MessageBoxError("The MELBEMEX DLL could not be found in folder: " & appDir & vbCrLf & "MELBEMEX Studio must exit.")
            ' Application.Exit only asks the message loops to close. Control still returns to the
            ' caller, with the function's default result of 0.
            Application.Exit()
            Exit Function
        End Try

        ' IsInitialised gates WriteToLog, LogFileUnit and LogFileName. The setup calls that follow
        ' still run when ErrFlag is non-zero.
        If ErrFlag = 0 Then
            MELBEMEX_API.IsInitialised = True
        End If

        ' Name lengths are read even when initialisation returned non-zero. The three name buffers
        ' below stay Nothing until this point, so ComponentName, ComponentRefPhaseName, PhaseName
        ' and SubstanceName must not be called before Initialise.
        Call MELBEMEX_API.GetItemNameLengths(CompNameLen, PhaseNameLen, SubstanceNameLen)

        MELBEMEX_API.TempCompName = New StringBuilder(New String(" "c, MELBEMEX_API.CompNameLen))
        MELBEMEX_API.TempPhaseName = New StringBuilder(New String(" "c, MELBEMEX_API.PhaseNameLen))
        MELBEMEX_API.TempSubstanceName = New StringBuilder(New String(" "c, MELBEMEX_API.SubstanceNameLen))

        ' These two calls define which menus will switch between the two levels (all the menus).
        Dim MenNum As Integer = 1
        Call DLLFuncs.SGUMEN(MenNum)
        MenNum = 99
        Call DLLFuncs.SGUMEN(MenNum)

        Dim BuildLinkDateStr As New StringBuilder(New String(" "c, 60))
        Dim VerStr As New StringBuilder(New String(" "c, 10))
        Dim VersNumStr As New StringBuilder(New String(" "c, 12))
        Dim CopyStr As New StringBuilder(New String(" "c, 10))
        Dim DateStr As New StringBuilder(New String(" "c, 5))
        Dim TestErrFlag As Integer

        ' The buffers bind to MT_VERSION's parameters by position only, each followed by its own
        ' length, so reordering them changes which text lands in which buffer. Only the text from
        ' BuildLinkDateStr is kept afterwards; the other strings and TestErrFlag are discarded.
        MT_VERSION(ver_major, ver_minor, ver_build, ver_revision, VersNumStr, VersNumStr.Length, _
                BuildLinkDateStr, BuildLinkDateStr.Length, CopyStr, CopyStr.Length, DateStr, DateStr.Length, _
                TestErrFlag, VerStr, VerStr.Length)

        dll_linkdate = BuildLinkDateStr.ToString.Trim

        dll_filename = "Could not determine!"
        dll_filedate = "Could not determine!"

        ' Attempt to get the location and date of the DLL file.

        For Each m As System.Diagnostics.ProcessModule In System.Diagnostics.Process.GetCurrentProcess.Modules
            ' The module name is matched without regard to case; if several modules matched, the
            ' last one would win. Without a match, both fields keep the "Could not determine!"
            ' text.
            If LCase(m.ModuleName) = "melbemex_studio.dll" Then
                dll_filename = m.FileName
                ' Local last-write time, formatted as yyyy-MM-dd HH:mm.
                dll_filedate = System.IO.File.GetLastWriteTime(dll_filename).ToString("yyyy-MM-dd HH:mm")
            End If
            ' Each ProcessModule returned by Modules is a separate object, and it is disposed once
            ' read.
            m.Dispose()
        Next

        Return ErrFlag

    End Function

    ''' <summary>
    ''' Returns the path with a trailing directory separator, or a single space for an empty or
    ''' Nothing path.
    ''' </summary>
    Private Shared Function VerifyPath(ByVal path As String) As String
        ' Verify the path to be included in the INI file, with a terminating path separator character.
        ' Return a "null" path if the path given is an empty string.

        Dim validpath As String = " "

        ' In Visual Basic, Nothing also compares equal to "", so a missing path takes this branch
        ' too.
        If path = "" Then
            ' Can't use Nothing since cannot be passed to C++.
            validpath = " "
        Else
            ' The test uses the trimmed text, but the separator is appended to the untrimmed path.
            ' For example, "logs" becomes "logs\" and "logs\" is kept as is. A path of only spaces
            ' passes the empty test, trims to nothing and makes Substring throw
            ' ArgumentOutOfRangeException, so callers must not pass one.
            If Trim(path).Substring(Trim(path).Length - 1, 1).Equals(System.IO.Path.DirectorySeparatorChar) Then
                validpath = path
            Else
                validpath = path & System.IO.Path.DirectorySeparatorChar
            End If
        End If

        Return validpath
    End Function

    Public Shared ReadOnly Property Initialised As Boolean
        ' Indicates whether MELBEMEX has been initialised.

        Get
            Return IsInitialised
        End Get
    End Property

    Public Shared ReadOnly Property BuildDate As String
        Get
            ' A build number of 0 falls back to the DLL file's last-write time instead of the link
            ' date reported by the DLL.
            If ver_build = 0 Then
                Return MELBEMEX_API.dll_filedate
            Else
                Return MELBEMEX_API.dll_linkdate
            End If
        End Get
    End Property

#Region "Results file and error handling"

    Public Shared ReadOnly Property DLLFileName As String
        Get
            Return dll_filename
        End Get
    End Property

    ''' <summary>
    ''' Pushes values into the DLL in this order: component references, then phase status and
    ''' miscibility gaps, then substance statuses, then the resize factor. A table of each can
    ''' optionally be logged. SysResize is widened to Double for the DLL.
    ''' </summary>
    Public Shared Sub SetupCalculation(ByVal CompList As ComponentCollection, ByVal PhaseList As PhaseCollection, _
                                                ByVal SubstanceList As SubstanceCollection, ByVal SysResize As Integer, ByVal WriteToLog As Boolean)
        Dim Comp As Component
        Dim Phase As Phase
        Dim Substance As Substance
        Dim Desc As String = ""

        ' Ensure that the component reference is set for all components.
        ' write components to log file
        If WriteToLog Then
            MELBEMEX_API.WriteToLog("Phase Classifications")
            MELBEMEX_API.WriteToLog("")
            MELBEMEX_API.WriteToLog(" Num  Name                  Reference")
        End If

        For Each Comp In CompList
            Call MELBEMEX_API.SetComponentReference(Comp.InitNumber, Comp.Reference)
            If WriteToLog Then
                ' Row layout puts the number right-aligned in 3 columns and the name left-aligned
                ' in 20. For example, 7 and "LIQUID" give "   7  LIQUID" padded to 20 before the
                ' third column. Longer names push that column right rather than being cut.
                MELBEMEX_API.WriteToLog(String.Format(" {0,3:D}  {1,-20}  {2}", Comp.InitNumber, Comp.Name, Comp.ReferenceName))
            End If
        Next

        MELBEMEX_API.WriteToLog("")

        If WriteToLog Then
            MELBEMEX_API.WriteToLog("Phase Classifications")
            MELBEMEX_API.WriteToLog("")
            MELBEMEX_API.WriteToLog(" Num  Name                  Status")
        End If

        ' Ensure that the phase status is set for all normal and absent phases.
        For Each Phase In PhaseList
            Select Case Phase.Status
                Case Status.Normal
                    If Phase.MiscGaps = 0 Then
                        Desc = "Normal"
                    Else
                        ' For example, a MiscGaps value of 2 is logged as "2 M-G".
                        Desc = Phase.MiscGaps & " M-G"
                    End If
                Case Status.Absent
                    Desc = "Absent"
                Case Else
                    Desc = Phase.Status.ToString()
            End Select
            ' Status and gap count are sent for every phase whatever its status; the Select above
            ' only chooses the log text.
            Call MELBEMEX_API.SetPhaseStatus(Phase.InitNumber, Phase.Status)
            Call MELBEMEX_API.SetPhaseMisc(Phase.InitNumber, Phase.MiscGaps)
            If WriteToLog Then
                MELBEMEX_API.WriteToLog(String.Format(" {0,3:D}  {1,-20}  {2}", Phase.InitNumber, Phase.Name, Desc))
            End If
        Next

        MELBEMEX_API.WriteToLog("")

        If WriteToLog Then
            MELBEMEX_API.WriteToLog("Substance Classifications")
            MELBEMEX_API.WriteToLog("")
            MELBEMEX_API.WriteToLog(" Num  Name                  Status")
        End If

        ' Ensure that the substance status is set for all normal and absent substances.

        For Each Substance In SubstanceList
            Select Case Substance.Status
                Case Status.Normal
                    Desc = "Normal"
                Case Status.Absent
                    Desc = "Absent"
                Case Else
                    Desc = Substance.Status.ToString()
            End Select
            Call MELBEMEX_API.SetSubstanceStatus(Substance.InitNumber, Substance.Status)
            If WriteToLog Then
                MELBEMEX_API.WriteToLog(String.Format(" {0,3:D}  {1,-20}  {2}", Substance.InitNumber, Substance.Name, Desc))
            End If
        Next

        If WriteToLog Then MELBEMEX_API.WriteToLog("")

        Call MELBEMEX_API.SetSystemResize(CDbl(SysResize))

        If WriteToLog Then MELBEMEX_API.WriteToLog(String.Format(" System Resize = {0}", SysResize))

        If WriteToLog Then MELBEMEX_API.WriteToLog("")

    End Sub

    ''' <summary>
    ''' Returns 0 when not initialised, and ReportErrors and GetErrors pass that value straight to
    ''' LOG_ERROR.
    ''' </summary>
    Public Shared ReadOnly Property LogFileUnit As Integer
        Get
            If MELBEMEX_API.Initialised Then
                Return LOG_FILE()
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing before initialisation; otherwise the trimmed name from the shared
    ''' 260-character buffer.
    ''' </summary>
    Public Shared ReadOnly Property LogFileName As String
        Get
            If MELBEMEX_API.Initialised Then
                LOG_FILE_NAME(MELBEMEX_API.TempStringFile, MELBEMEX_API.TempStringFile.Length)
                Return MELBEMEX_API.TempStringFile.ToString.Trim
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Errors are first sent to the DLL's log unit, which is 0 before initialisation. Each message
    ''' is then read into the text, and INIT_ERROR runs last, after every message has been read out.
    ''' </summary>
    Public Shared Sub ReportErrors(ByVal header As String)
        ' Report on errors found in DLL.
        Dim sb As New StringBuilder(500)
        Dim NumErrors As Integer
        Dim OutputUnit As Integer = MELBEMEX_API.LogFileUnit

        DLLFuncs.LOG_ERROR(OutputUnit)

        sb.Append(header)
        ' TOTAL_ERRORS counts errors and warnings together, so warnings are listed too. The header
        ' is shown even when the count is 0.
        NumErrors = DLLFuncs.TOTAL_ERRORS
        If NumErrors > 0 Then
            For i As Integer = 1 To NumErrors
                sb.Append(vbCrLf & DLLFuncs.GetError())
            Next
        End If

        Utils.MessageBoxInfo(sb.ToString)

        DLLFuncs.INIT_ERROR()
    End Sub

    ''' <summary>
    ''' Returns Nothing rather than an empty array when the count is 0, and in that case neither
    ''' logs nor calls INIT_ERROR. For example, a count of 3 gives an array with indices 0 to 2.
    ''' </summary>
    Public Shared Function GetErrors() As String()
        ' Return a string array containing all errors from the DLL.

        Dim NumError As Integer = DLLFuncs.TOTAL_ERRORS
        Dim OutputUnit As Integer

        If NumError > 0 Then
            OutputUnit = LogFileUnit
            DLLFuncs.LOG_ERROR(OutputUnit)

            Dim errs(NumError - 1) As String
            For i As Integer = 0 To NumError - 1
                errs(i) = DLLFuncs.GetError
            Next

            DLLFuncs.INIT_ERROR()
            Return errs

        Else
            Return Nothing
        End If
    End Function

#End Region

#Region "Computer and permit information"

    Private Shared Sub GetComputerInfo()

        If Not comp_info_initialised Then

            Dim AdapterAddressStr As New StringBuilder(New String(" "c, 14))
            Dim AdapterDescStr As New StringBuilder(New String(" "c, 140))
            Dim AdapterIPAddressStr As New StringBuilder(New String(" "c, 16))
            Dim ComputerTypeString As New StringBuilder(New String(" "c, 7))
            Dim UserIDString As New StringBuilder(New String(" "c, 32))
            Dim ComputerNameString As New StringBuilder(New String(" "c, 20))

            GET_PERMIT_INFO(ComputerTypeString, ComputerTypeString.Length, UserIDString, UserIDString.Length, ComputerNameString, ComputerNameString.Length)

            comp_type = ComputerTypeString.ToString.Trim
            user_id = UserIDString.ToString.Trim
            comp_name = ComputerNameString.ToString.Trim

            ' The flag is set before the adapters are read. If that enumeration throws, later
            ' calls do not retry and NumAdapters stays 0.
            comp_info_initialised = True

            ' First get the number of adapters, then the details of each one.
            Dim NoOfAdapters As Integer = 0
            ' NoOfAdapters is passed ByRef as 0 and holds the adapter count afterwards. The detail
            ' buffers from this first call are not kept.
            GET_ADAPTER_INFO(NoOfAdapters, AdapterAddressStr, AdapterAddressStr.Length, AdapterDescStr, AdapterDescStr.Length, AdapterIPAddressStr, AdapterIPAddressStr.Length)
            ' Adapters are stored from index 1, so index 0 of each array is never filled. The
            ' arrays end at index 20, so a count above 20 throws IndexOutOfRangeException.
            For i As Integer = 1 To NoOfAdapters
                GET_ADAPTER_INFO(i, AdapterAddressStr, AdapterAddressStr.Length, AdapterDescStr, AdapterDescStr.Length, AdapterIPAddressStr, AdapterIPAddressStr.Length)
                adapter_addresses(i) = AdapterAddressStr.ToString.Trim
                adapter_descriptions(i) = AdapterDescStr.ToString.Trim
                adapter_ip_addresses(i) = AdapterIPAddressStr.ToString.Trim
            Next
            num_adapters = NoOfAdapters
        End If

    End Sub

    Public Shared ReadOnly Property NumAdapters As Integer
        Get
            If Not comp_info_initialised Then GetComputerInfo()
            Return num_adapters
        End Get
    End Property

    ''' <summary>
    ''' num runs from 1 to NumAdapters. Index 0, or an index past the count, returns Nothing, and an
    ''' index above 20 throws.
    ''' </summary>
    Public Shared ReadOnly Property AdapterAddress(ByVal num As Integer) As String
        Get
            If Not comp_info_initialised Then GetComputerInfo()
            Return adapter_addresses(num)
        End Get
    End Property

    Public Shared ReadOnly Property AdapterDescription(ByVal num As Integer) As String
        Get
            If Not comp_info_initialised Then GetComputerInfo()
            Return adapter_descriptions(num)
        End Get
    End Property

    Public Shared ReadOnly Property AdapterIPAddress(ByVal num As Integer) As String
        Get
            If Not comp_info_initialised Then GetComputerInfo()
            Return adapter_ip_addresses(num)
        End Get
    End Property

    Public Shared ReadOnly Property ComputerType As String
        Get
            If Not comp_info_initialised Then GetComputerInfo()
            Return comp_type
        End Get
    End Property

    Public Shared ReadOnly Property UserID As String
        Get
            If Not comp_info_initialised Then GetComputerInfo()
            Return user_id
        End Get
    End Property

    Public Shared ReadOnly Property ComputerName As String
        Get
            If Not comp_info_initialised Then GetComputerInfo()
            Return comp_name
        End Get
    End Property

#End Region

    ' Component routines

#Region "Component Data"

    ''' <summary>
    ''' CompNum is taken ByVal here and passed ByRef to the DLL, so the DLL works on this wrapper's
    ''' copy and the caller's variable cannot change. The other wrappers below follow the same
    ''' pattern.
    ''' </summary>
    Public Shared Function ComponentName(ByVal CompNum As Integer) As String
        COMPONENT_NAME(TempCompName, TempCompName.Length, CompNum)
        Return TempCompName.ToString.Trim
    End Function

    Public Shared Function ComponentRefPhaseName(ByVal CompNum As Integer) As String
        ' Get the component's reference phase name.
        COMPONENT_REF_PHASE_NAME(TempPhaseName, TempPhaseName.Length, CompNum)
        Return TempPhaseName.ToString.Trim
    End Function

    ''' <summary>
    ''' A Nothing ElementName throws when its Length is read, before the DLL is reached.
    ''' </summary>
    Public Shared Function ElementAtomicMass(ByVal ElementName As String) As Double
        ' Get the atomic mass of an element
        Return ELEMENT_ATOMIC_MASS(ElementName, ElementName.Length)
    End Function


#End Region

    ' Phase routines

#Region "Phase Data"

    Public Shared Function PhaseName(ByVal PhaseNum As Integer, ByVal ListType As PhaseListType) As String

        PHASE_NAME(TempPhaseName, TempPhaseName.Length, PhaseNum, ListType)
        Return TempPhaseName.ToString.Trim

    End Function

    ''' <summary>
    ''' PHASE_MODEL's return value is ignored; only the model name is read, into the shared
    ''' 100-character TempString.
    ''' </summary>
    Public Shared Function PhaseModel(ByVal PhaseNum As Integer) As String

        Dim ModelNum As Integer
        PHASE_MODEL(PhaseNum, ModelNum, TempString, TempString.Length)
        Return TempString.ToString.Trim

    End Function

    ''' <summary>
    ''' Calls PHASE_MODEL again and keeps only the model number, so getting both name and number
    ''' costs two DLL calls.
    ''' </summary>
    Public Shared Function PhaseModelNum(ByVal PhaseNum As Integer) As Integer

        Dim ModelNum As Integer
        PHASE_MODEL(PhaseNum, ModelNum, TempString, TempString.Length)
        Return ModelNum

    End Function

#End Region

    ' Substance routines
#Region "Substance Data"

    ''' <summary>
    ''' NUM_SUBSTANCES takes the list as a plain Integer, so the enum is converted. The phase number
    ''' passed is 0.
    ''' </summary>
    Public Shared Function NumSubstances(ByVal List As PhaseListType) As Integer
        Return MELBEMEX_API.NUM_SUBSTANCES(0, CInt(List))
    End Function

    Public Shared Function NumSubstances(ByVal PhaseNum As Integer, ByVal List As PhaseListType) As Integer
        Return MELBEMEX_API.NUM_SUBSTANCES(PhaseNum, CInt(List))
    End Function

    Public Shared Function SubstanceName(ByVal SubstanceNum As Integer, ByVal ListType As PhaseListType) As String
        SUBSTANCE_NAME(TempSubstanceName, TempSubstanceName.Length, SubstanceNum, ListType)
        Return TempSubstanceName.ToString.Trim
    End Function

    Public Shared Function SubstanceAmount(ByVal SubstanceNum As Integer, ByVal List As PhaseListType) As Double
        Return MELBEMEX_API.SUBSTANCE_AMOUNT(SubstanceNum, 0, CInt(List))
    End Function

    Public Shared Function SubstanceAmount(ByVal SubstanceNum As Integer, ByVal PhaseNum As Integer, ByVal List As PhaseListType) As Double
        Return MELBEMEX_API.SUBSTANCE_AMOUNT(SubstanceNum, PhaseNum, CInt(List))
    End Function

#End Region

#Region "Unary Data"

    Public Shared Function NumUnaries() As Integer
        Return NUM_UNARIES(0)
    End Function

    Public Shared Function NumUnaries(ByVal PhaseNum As Integer) As Integer
        Return NUM_UNARIES(PhaseNum)
    End Function

    ''' <summary>
    ''' -99 is passed as the phase number. It is held in a local because the DLL takes it ByRef.
    ''' </summary>
    Public Shared Function NumUnariesAfterSearch() As Integer
        Dim PhaseZero As Integer = -99
        Return NUM_UNARIES(PhaseZero)
    End Function

    ''' <summary>
    ''' UnaryName, UnarySource and PhaseModel all share TempString, so each result is copied before
    ''' another call.
    ''' </summary>
    Public Shared Function UnaryName(ByVal UnaryNum As Integer) As String
        UNARY_NAME(TempString, TempString.Length, UnaryNum)
        Return TempString.ToString.Trim
    End Function

    Public Shared Function UnarySource(ByVal UnaryNum As Integer) As String
        GET_UNARY_SOURCE(UnaryNum, TempString, TempString.Length)
        Return TempString.ToString.Trim
    End Function

#End Region

#Region "Get and Set Options"

    ''' <summary>
    ''' The enum is converted to Integer because the DLL import takes a ByRef Integer.
    ''' </summary>
    Public Shared Sub SetTemperatureClass(ByVal TemperatureClass As TemperatureClass)
        SET_TEMPERATURE_CLASS(CInt(TemperatureClass))
    End Sub

    Public Shared Sub SetCompType(ByVal CompType As CompType)
        SET_COMP_TYPE(CInt(CompType))
    End Sub

#End Region

    ''' <summary>
    ''' GroupNum starts at 0 and is filled by the DLL through the ByRef argument.
    ''' </summary>
    Public Shared Function CreateCompositionGroup(ByVal GroupName As String) As Integer
        Dim GroupNum As Integer
        CREATE_COMPOSITION_GROUP(GroupName, GroupName.Length, GroupNum)
        Return GroupNum
    End Function

#End Region

#Region "Results Files"

    ' Open a MELBEMEX MPI/GPI file
    Public Shared Function OpenDataFile(ByVal DataFileName As String, ByVal ResultsFileName As String) As Integer
        ' Returns non-zero if an error occured when opening the file.
        Dim ErrFlag As Integer = 0
        ' Both names have .Length read before the call, so a Nothing name throws
        ' NullReferenceException. ErrFlag starts at 0 and is returned as the DLL leaves it.
        OPEN_MPI_FILE(DataFileName, DataFileName.Length, ResultsFileName, ResultsFileName.Length, ErrFlag)
        Return ErrFlag
    End Function

    ''' <summary>
    ''' Text is dropped silently until Initialise has succeeded. With AddTraceTime, the text is
    ''' prefixed by a 14-digit local timestamp (yyyyMMddHHmmss) and ": ".
    ''' </summary>
    Public Shared Sub WriteToLog(ByVal Text As String, Optional ByVal AddTraceTime As Boolean = False)
        If IsInitialised Then
            Dim t As String
            If AddTraceTime Then
                t = Date.Now.ToString("yyyyMMddHHmmss") & ": " & Text
            Else
                t = Text
            End If
            WRITE_TO_LOG_FILE(t, t.Length)
        End If
    End Sub

#End Region

End Class
