' Holds read-only copies of results taken from MELBEMEX_API. EquilibriumResult copies the system
' Gibbs energy, enthalpy and entropy once in its constructor, and PhaseResult stores the name,
' initial number, status and MiscGaps value passed to it. Because values are copied at
' construction, an instance reflects the API state at the moment it was created, so build it only
' after the API holds the values wanted.
Option Strict On

Public Class EquilibriumResult
    Private gibbs_energy As Double
    Private enthalpy As Double
    Private entropy As Double


    ''' <summary>
    ''' Reads all three values in one pass, and later changes inside the API are not seen by this
    ''' object, so create a new one to refresh.
    ''' </summary>
    Public Sub New()
        gibbs_energy = MELBEMEX_API.SystemGibbsEnergy
        enthalpy = MELBEMEX_API.SystemEnthalpy
        entropy = MELBEMEX_API.SystemEntropy
    End Sub

    Public ReadOnly Property SystemGibbsEnergy() As Double
        Get
            Return gibbs_energy
        End Get
    End Property

    Public ReadOnly Property SystemEnthalpy() As Double
        Get
            Return enthalpy
        End Get
    End Property

    Public ReadOnly Property SystemEntropy() As Double
        Get
            Return entropy
        End Get
    End Property

End Class

Public Class PhaseResult
    Private phase_name As String
    Private phase_status As Status
    Private phase_misc_gaps As Integer
    Private init_num As Integer

    Public Sub New(ByVal InitNumber As Integer, _
                   ByVal Name As String, _
                   ByVal Status As Status, _
                   ByVal MiscGaps As Integer, _
                   ByVal NumUnaries As Integer, _
                   ByVal ModelNumber As Integer, _
                   ByVal ModelName As String)

        phase_name = Name
        init_num = InitNumber
        phase_status = Status
        phase_misc_gaps = MiscGaps
        phase_status = Status

    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return phase_name
        End Get
    End Property

    Public ReadOnly Property InitNumber() As Integer
        Get
            Return init_num
        End Get
    End Property

    ''' <summary>
    ''' Status and MiscGaps stay writable after construction, unlike Name and InitNumber, so callers
    ''' can update them in place.
    ''' </summary>
    Public Property Status() As Status
        Get
            Return phase_status
        End Get
        Set(ByVal Value As Status)
            phase_status = Value
        End Set
    End Property

    Public Property MiscGaps() As Integer
        Get
            Return phase_misc_gaps
        End Get
        Set(ByVal Value As Integer)
            phase_misc_gaps = Value
        End Set
    End Property
End Class
