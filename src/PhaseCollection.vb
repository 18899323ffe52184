' Builds in-memory lists of the phases and components known to MELBEMEX_API, and lets each
' component name its reference phase. PhaseCollection must be built first: its constructor reads
' every phase of the initial list from the API, and ComponentCollection then takes that same
' instance and hands it to each Component, so all components share one phase list.
' Component.ReferenceName turns a stored reference number into text by indexing that shared list.
' Each collection keeps the API count it saw at construction in InitNumber, separate from its live
' Count.
Option Strict On

Public Enum PhaseSet
    Stable = 0
    Metastable
    Inactive
End Enum

Public Enum PhaseType
    Unary = 0
    Substitutional
    Ordered
End Enum

Public Class Component
    Private comp_name As String
    Private init_num As Integer
    Private _reference As Integer
    ''' <summary>
    ''' Shared with the owning ComponentCollection and its other components, and read by
    ''' ReferenceName to resolve reference numbers.
    ''' </summary>
    Private _phase_list As PhaseCollection

    Public Sub New(ByVal InitNumber As Integer, _
                   ByVal Name As String, _
                   ByVal Reference As Integer, _
                   ByRef PhaseList As PhaseCollection)
        comp_name = Name
        init_num = InitNumber
        _reference = Reference
        _phase_list = PhaseList
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return comp_name
        End Get
    End Property

    Public ReadOnly Property InitNumber() As Integer
        Get
            Return init_num
        End Get
    End Property

    ''' <summary>
    ''' Positive numbers are 1-based initial phase numbers and map to list position n-1, zero means
    ''' the default, and negatives from -1 down to minus the phase count mean that phase at
    ''' equilibrium. For example, 3 gives the name at position 2, -2 gives the name at position 1
    ''' plus " at equilibrium", and -9 with seven phases falls through to the plain text "-9". This
    ''' relies on position i-1 holding initial phase i, as the PhaseCollection constructor arranges.
    ''' </summary>
    Public ReadOnly Property ReferenceName() As String
        Get
            If _reference > 0 Then
                Return _phase_list(_reference - 1).Name
            ElseIf _reference = 0 Then
                Return "Default"
            ElseIf _reference < 0 And _reference >= -_phase_list.InitNumber Then
                Return _phase_list(-_reference - 1).Name & " at equilibrium"
            Else
                Return _reference.ToString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Setting a new value changes what ReferenceName returns, and no range check is made here.
    ''' </summary>
    Public Property Reference() As Integer
        Get
            Return _reference
        End Get
        Set(ByVal value As Integer)
            _reference = value
        End Set
    End Property
End Class

Public Class ComponentCollection
    Inherits System.Collections.CollectionBase

    Private num_comps As Integer
    Private _phase_list As PhaseCollection

    Public Sub New(ByRef PhaseList As PhaseCollection)
        Dim i As Integer
        Dim cmp_name As String
        Dim ref_num As Integer
        Dim newcomp As Component

        ' The count is read once and kept for InitNumber, and components are numbered from 1 to
        ' match the API's 1-based indexing.
        num_comps = MELBEMEX_API.NumComponents
        _phase_list = PhaseList

        For i = 1 To num_comps
            cmp_name = MELBEMEX_API.ComponentName(i)
            ref_num = MELBEMEX_API.ComponentReference(i)
            newcomp = New Component(i, cmp_name, ref_num, _phase_list)
            Me.Add(newcomp)
        Next i
    End Sub

    ''' <summary>
    ''' Count read from the API at construction, which Add and Remove do not change, so it can
    ''' differ from Count.
    ''' </summary>
    Public ReadOnly Property InitNumber() As Integer
        Get
            Return num_comps
        End Get
    End Property

    Public Sub Add(ByVal cmp As Component)
        List.Add(cmp)
    End Sub

    ''' <summary>
    ''' Indices are 0-based list positions, not initial numbers, and an out-of-range index is
    ''' silently ignored.
    ''' </summary>
    Public Sub Remove(ByVal index As Integer)
        ' Check to see if there is an item at the supplied index.
        If ((index <= Count - 1) And (index >= 0)) Then
            ' Remove it.
            List.RemoveAt(index)
        End If
    End Sub

    ''' <summary>
    ''' Out-of-range indices raise ArgumentOutOfRangeException from the underlying list.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As Component
        Get
            Return CType(List.Item(index), Component)
        End Get
    End Property
End Class

Public Class Phase
    Private phase_name As String
    Private phase_status As Status
    Private phase_misc_gaps As Integer
    Private init_num As Integer
    Private num_unaries As Integer

    Private model_num As Integer
    Private model_name As String
    Private has_pressure As Boolean

    Public Sub New(ByVal InitNumber As Integer, _
                   ByVal Name As String, _
                   ByVal Status As Status, _
                   ByVal MiscGaps As Integer, _
                   ByVal NumUnaries As Integer, _
                   ByVal ModelNumber As Integer, _
                   ByVal ModelName As String, _
                   ByVal HasPressure As Boolean)

        phase_name = Name
        init_num = InitNumber
        phase_status = Status
        phase_misc_gaps = MiscGaps
        phase_status = Status

        model_num = ModelNumber
        model_name = ModelName
        has_pressure = HasPressure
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

    Public ReadOnly Property ModelNumber() As Integer
        Get
            Return model_num
        End Get
    End Property

    Public ReadOnly Property ModelName() As String
        Get
            Return model_name
        End Get
    End Property

    Public ReadOnly Property HasPressure() As Boolean
        Get
            Return has_pressure
        End Get
    End Property
End Class

Public Class PhaseCollection
    Inherits System.Collections.CollectionBase

    Private num_phases As Integer

    Public Sub New()
        Dim i As Integer
        Dim phs_name As String
        Dim newphs As Phase
        Dim stat As Status
        Dim mscgaps As Integer
        Dim num_unaries As Integer
        Dim model_num As Integer
        Dim model_name As String
        Dim has_pressure As Boolean

        ' Only the initial phase list is read, and each phase's 1-based API index becomes its
        ' InitNumber and its list position minus one.
        num_phases = MELBEMEX_API.NumPhases(PhaseListType.Initial)

        For i = 1 To num_phases
            phs_name = MELBEMEX_API.PhaseName(i, PhaseListType.Initial)
            Dim phs_stat As Integer = MELBEMEX_API.PhaseStatus(i)
            model_name = MELBEMEX_API.PhaseModel(i)
            model_num = MELBEMEX_API.PhaseModelNum(i)
            has_pressure = MELBEMEX_API.PhaseHasPressure(i)
            ' Any status other than Absent is stored as Normal, so the collection only ever starts
            ' with these two values.
            If phs_stat = Status.Absent Then
                stat = Status.Absent
            Else
                stat = Status.Normal
            End If
            mscgaps = MELBEMEX_API.PhaseMisc(i)
            num_unaries = MELBEMEX_API.NumUnaries(i)
            ' Names are trimmed before storing, so lookups by name must use trimmed text.
            newphs = New Phase(i, phs_name.Trim(), stat, mscgaps, num_unaries, model_num, Trim(model_name), has_pressure)
            Me.Add(newphs)
        Next i
    End Sub

    Public ReadOnly Property InitNumber() As Integer
        Get
            Return num_phases
        End Get
    End Property

    Public Sub Add(ByVal phs As Phase)
        List.Add(phs)
    End Sub

    Public Sub Remove(ByVal index As Integer)
        ' Check to see if there is an item at the supplied index.
        If ((index <= Count - 1) And (index >= 0)) Then
            ' Remove it.
            List.RemoveAt(index)
        End If
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Phase
        Get
            Return CType(List.Item(index), Phase)
        End Get
    End Property
End Class
