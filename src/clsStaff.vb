''' <summary>
''' Holds one staff member's name and ID as plain public fields.
''' </summary>
Friend Class clsStaff
    Public StaffName As String
    Public StaffID As String
End Class
