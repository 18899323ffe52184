''' <summary>
''' Tools -> Permit Info: the permit's fields and this computer's details, as the library gives
''' them.
''' </summary>
Public Class PermitForm

    ''' <summary>
    ''' Fills the list view once when the window loads: one name/value row per fixed field, then one
    ''' row per network adapter joining its address, description and IP address with two spaces.
    ''' </summary>
    Private Sub PermitForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddRow("Project Officer", MELBEMEX_API.Licence.ProjectOfficer)
        AddRow("Organisation", MELBEMEX_API.Licence.Organisation)
        AddRow("Expiry Date", MELBEMEX_API.Licence.ExpiryDate)
        AddRow("Contract Number", MELBEMEX_API.Licence.ContractNum)
        AddRow("Computer Type", MELBEMEX_API.ComputerType)
        AddRow("User ID", MELBEMEX_API.UserID)
        AddRow("Computer Name", MELBEMEX_API.ComputerName)
        ' Adapters are numbered from 1 to NumAdapters inclusive; a count of zero adds no adapter
        ' rows.
        For i As Integer = 1 To MELBEMEX_API.NumAdapters
            AddRow("Adapter " & i, MELBEMEX_API.AdapterAddress(i) & "  " & MELBEMEX_API.AdapterDescription(i) & "  " & MELBEMEX_API.AdapterIPAddress(i))
        Next
        lvwPermit.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
    End Sub

    Private Sub AddRow(ByVal name As String, ByVal value As String)
        lvwPermit.Items.Add(name).SubItems.Add(value)
    End Sub

End Class
