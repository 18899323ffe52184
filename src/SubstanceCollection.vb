' Loads every substance of the API's initial list into a collection of Substance objects, each
' tagged with its 1-based API index and a status reduced to Absent or Normal. The constructor does
' all querying, after which the collection works on its own copy, and only Status can be changed
' per item.
Option Strict On

Public Class Substance
    Private substance_name As String
    Private substance_status As Status
    Private init_num As Integer

    Public Sub New(ByVal InitNumber As Integer, _
                   ByVal Name As String, _
                   ByVal Status As Status)
        substance_name = Name
        init_num = InitNumber
        substance_status = Status
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return substance_name
        End Get
    End Property

    Public ReadOnly Property InitNumber() As Integer
        Get
            Return init_num
        End Get
    End Property

    Public Property Status() As Status
        Get
            Return substance_status
        End Get
        Set(ByVal Value As Status)
            substance_status = Value
        End Set
    End Property
End Class

Public Class SubstanceCollection
    Inherits System.Collections.CollectionBase

    Private num_substances As Integer

    Public Sub New()

        Dim i As Integer
        Dim spc_name As String
        Dim newspc As Substance
        Dim stat As Status
        Dim spc_stat As Integer

        ' Read once, and InitNumber keeps this value even after Add or Remove change Count.
        num_substances = MELBEMEX_API.NumSubstances(PhaseListType.Initial)

        For i = 1 To num_substances
            spc_name = MELBEMEX_API.SubstanceName(i, PhaseListType.Initial)
            spc_stat = MELBEMEX_API.SubstanceStatus(i)
            ' Every status other than Absent collapses to Normal.
            If spc_stat = Status.Absent Then
                stat = Status.Absent
            Else
                stat = Status.Normal
            End If
            ' The name is trimmed, and item i sits at list position i-1 until items are removed.
            newspc = New Substance(i, Trim(spc_name), stat)
            Me.Add(newspc)
        Next i

    End Sub

    Public ReadOnly Property InitNumber() As Integer
        Get
            Return num_substances
        End Get
    End Property

    Public Sub Add(ByVal spc As Substance)
        List.Add(spc)
    End Sub

    ''' <summary>
    ''' Takes a 0-based list position and ignores indices outside the list.
    ''' </summary>
    Public Sub Remove(ByVal index As Integer)
        ' Check to see if there is an item at the supplied index.
        If ((index <= Count - 1) And (index >= 0)) Then
            ' Remove it.
            List.RemoveAt(index)
        End If
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Substance
        Get
            Return CType(List.Item(index), Substance)
        End Get
    End Property

End Class
