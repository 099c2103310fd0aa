''' <summary>
''' Roles (tblRole); each role belongs to one company.
''' </summary>
Public Class BO_Role
    Public ReadOnly Property ST_tblRole As New ST_tblRoleDataTable

    Public Class ST_tblRoleDataTable
        Inherits DataTable

        ''' <summary>
        ''' The parameter name is bound by odsRole.
        ''' </summary>
        Public Function GetDatabyCompany(ByVal pCompanyID As Integer) As DataTable
            Dim table As New DataTable
            Using adapter As New OdbcDataAdapter("SELECT RoleID, RoleTitle FROM tblRole WHERE CompanyID = ? ORDER BY RoleTitle", clsSmartUtility.GetConnectionString)
                adapter.SelectCommand.Parameters.AddWithValue("", pCompanyID)
                adapter.Fill(table)
            End Using
            Return table
        End Function
    End Class
End Class
