' Describes the databases the MELBEMEX API reports and gathers them into a typed list.
' InitialiseListFromAPI asks the API for the number of databases, then fetches each one's name and
' title by its 1-based number and appends a read-only Database record. A title of the form
' "prefix|title" is split into a separate prefix and title. Add, Insert, Remove and the default
' Item property wrap the inner List so that callers get Database values back without casting.
Option Strict On
Option Explicit On

''' <summary>Holds information about MELBEMEX database.</summary>
Public Class Database
    Private db_prefix As String
    Private db_title As String
    Private db_name As String
    Private db_version As Version
    Private db_create_date As Date
    Private db_index As Integer

    Public Sub New(ByVal Name As String, ByVal Prefix As String, ByVal Title As String, ByVal Index As Integer)
        db_title = Title
        db_name = Name
        db_prefix = Prefix
        db_index = Index
        db_version = New Version(1, 0, 0, 0)
        db_create_date = New DateTime(2000, 1, 1, 0, 0, 0)
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return db_name
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Return db_title
        End Get
    End Property

    Public ReadOnly Property Prefix() As String
        Get
            Return db_prefix
        End Get
    End Property

    Public ReadOnly Property CreateDate() As Date
        Get
            Return db_create_date
        End Get
    End Property

    Public ReadOnly Property Version() As Version
        Get
            Return db_version
        End Get
    End Property
    ''' <summary>
    ''' The API's 1-based number for this database, which stops matching the position in the
    ''' collection after Insert or Remove.
    ''' </summary>
    Public ReadOnly Property Index() As Integer
        Get
            Return db_index
        End Get
    End Property

End Class

''' <summary>
''' A collection of databases, read from the API.
''' </summary>
Public Class DatabaseCollection
    Inherits CollectionBase

    Public Sub New()
    End Sub

    Public Sub InitialiseListFromAPI()
        Dim iDbase As Integer
        ' The buffers are pre-filled with spaces so that Length gives the API the capacity: 100
        ' characters for a title and 30 for a name.
        Dim Title As New System.Text.StringBuilder(New String(" "c, 100))
        Dim Name As New System.Text.StringBuilder(New String(" "c, 30))
        Dim TitleStr, NameStr, PrefixStr As String
        Dim idx As Integer

        ' A count below one leaves the list unchanged. Otherwise each call appends entries and
        ' does not clear earlier ones.
        If (MELBEMEX_API.MT_NO_AVAILABLE_DBASES() < 1) Then Exit Sub

        For iDbase = 1 To MELBEMEX_API.MT_NO_AVAILABLE_DBASES()
            MELBEMEX_API.MT_NAME_AVAILABLE_DBASE(Name, Name.Length, iDbase)
            ' Names are trimmed of buffer padding and upper-cased. Titles are only trimmed.
            NameStr = Trim(Name.ToString).ToUpper()
            MELBEMEX_API.MT_TITLE_AVAILABLE_DBASE(Title, Title.Length, iDbase)
            TitleStr = Trim(Title.ToString)
            ' Only the first bar splits, so "AB|Alloys" gives prefix "AB" and title "Alloys", and
            ' "A|B|C" gives prefix "A" and title "B|C". With no bar, the prefix is empty.
            idx = TitleStr.IndexOf("|")
            If idx >= 0 Then
                PrefixStr = TitleStr.Substring(0, idx)
                TitleStr = TitleStr.Substring(idx + 1)
            Else
                PrefixStr = ""
            End If
            Dim Dbase As New Database(NameStr, PrefixStr, TitleStr, iDbase)
            Add(Dbase)
        Next
    End Sub

    Public Sub Add(ByVal dbase As Database)
        List.Add(dbase)
    End Sub

    Public Sub Remove(ByVal index As Integer)
        ' An out-of-range index is ignored silently instead of throwing.
        If (index <= (Me.Count - 1)) And index >= 0 Then
            List.RemoveAt(index)
        End If
    End Sub

    Public Sub Insert(ByVal index As Integer, ByVal dbase As Database)
        List.Insert(index, dbase)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Database
        Get
            Return CType(List.Item(index), Database)
        End Get
    End Property

End Class
