' Loads every unary from MELBEMEX_API into a collection of Unary objects, each holding its name,
' source database and temperature range. The constructor queries the API once per index from 1 to
' the unary count, after which the objects are read-only copies and do not follow later API
' changes.
Option Strict On

Public Class Unary
    Private unary_name As String
    Private source_database As String
    Private init_num As Integer
    ''' <summary>
    ''' Temperature bounds are stored as given, and nothing checks that tmin is not greater than
    ''' tmax.
    ''' </summary>
    Private tmin As Double
    Private tmax As Double

    Public Sub New(ByVal InitNumber As Integer, _
                   ByVal Name As String, _
                   ByVal SourceDatabase As String, _
                   ByVal TempMin As Double, _
                   ByVal TempMax As Double)
        unary_name = Name
        init_num = InitNumber
        source_database = SourceDatabase
        tmin = TempMin
        tmax = TempMax
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return unary_name
        End Get
    End Property

    Public ReadOnly Property InitNumber() As Integer
        Get
            Return init_num
        End Get
    End Property

    Public ReadOnly Property SourceDatabase() As String
        Get
            Return source_database
        End Get
    End Property

    Public ReadOnly Property TempMin() As Double
        Get
            Return tmin
        End Get
    End Property

    Public ReadOnly Property TempMax() As Double
        Get
            Return tmax
        End Get
    End Property
End Class

Public Class UnaryCollection
    Inherits System.Collections.CollectionBase

    Private num_unaries As Integer

    Public Sub New()
        Dim i As Integer
        Dim uny_name As String
        Dim newuny As Unary
        Dim source_db As String
        Dim tmin As Double
        Dim tmax As Double

        num_unaries = MELBEMEX_API.NumUnaries()

        For i = 1 To num_unaries
            ' Unlike phase and substance names, unary names and sources are stored without
            ' trimming.
            uny_name = MELBEMEX_API.UnaryName(i)
            source_db = MELBEMEX_API.UnarySource(i)
            tmin = MELBEMEX_API.UnaryTMin(i)
            tmax = MELBEMEX_API.UnaryTMax(i)
            ' The loop counter becomes InitNumber, so item i is at list position i-1 while the
            ' collection is unchanged.
            newuny = New Unary(i, uny_name, source_db, tmin, tmax)
            Me.Add(newuny)
        Next i

    End Sub

    ''' <summary>
    ''' Holds the count from construction, not the live Count.
    ''' </summary>
    Public ReadOnly Property InitNumber() As Integer
        Get
            Return num_unaries
        End Get
    End Property

    Public Sub Add(ByVal uny As Unary)
        List.Add(uny)
    End Sub

    ''' <summary>
    ''' Indices are 0-based, and anything outside 0 to Count-1 is ignored without error.
    ''' </summary>
    Public Sub Remove(ByVal index As Integer)
        ' Check to see if there is an item at the supplied index.
        If ((index <= Count - 1) And (index >= 0)) Then
            ' Remove it.
            List.RemoveAt(index)
        End If
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Unary
        Get
            Return CType(List.Item(index), Unary)
        End Get
    End Property

End Class
