''' <summary>
''' Companies (tblCompany).
''' </summary>
Public Class BO_Company
    Public Class tblCompanyDataTable
        Inherits DataTable

        Public Function GetDataForDropDown() As DataTable
            Dim table As New DataTable
            ' Each call opens a connection from the configured string, reads every company sorted
            ' by title and returns a fresh table.
            Using adapter As New OdbcDataAdapter("SELECT CompanyID, CompanyTitle FROM tblCompany ORDER BY CompanyTitle", clsSmartUtility.GetConnectionString)
                adapter.Fill(table)
            End Using
            Return table
        End Function
    End Class
End Class
