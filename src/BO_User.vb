''' <summary>
''' Company admin users (tblUser). Commands run on Connection, and in Transaction when one is set.
''' </summary>
Public Class BO_User
    ''' <summary>
    ''' Read by every tblUserDataTable made from this object each time it builds a command, so all
    ''' their queries share one connection and, once Transaction is set, one transaction.
    ''' </summary>
    Public Property Connection As OdbcConnection
    Public Property Transaction As OdbcTransaction

    Public ReadOnly Property tblUser As tblUserDataTable
        Get
            ' Each access builds a new table bound to this object, so a change to Connection or
            ' Transaction also reaches tables made earlier.
            Return New tblUserDataTable(Me)
        End Get
    End Property

    Public Class tblUserDataTable
        Inherits DataTable

        Private ReadOnly owner As BO_User

        ''' <summary>
        ''' Used by an ObjectDataSource: the table gets a connection of its own.
        ''' </summary>
        Public Sub New()
            ' The connection is created unopened, and no transaction is set.
            Me.New(New BO_User With {.Connection = New OdbcConnection(clsSmartUtility.GetConnectionString)})
        End Sub

        Public Sub New(ByVal owner As BO_User)
            Me.owner = owner
        End Sub

        Private Function NewCommand(ByVal sql As String, ByVal ParamArray values() As Object) As OdbcCommand
            ' ADO.NET requires a command on a connection with a pending local transaction to carry
            ' that transaction, which is why owner.Transaction is passed even when it is Nothing.
            Dim command As New OdbcCommand(sql, owner.Connection, owner.Transaction)
            For Each value As Object In values
                ' ODBC binds ? markers by position, not by name, so the empty names are enough and
                ' the values must follow the order of the ? in sql.
                command.Parameters.AddWithValue("", value)
            Next
            Return command
        End Function

        ''' <summary>
        ''' Like an adapter's Fill, a closed connection is opened and closed again; an open one stays open.
        ''' </summary>
        Private Function Fill(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim table As New DataTable
            ' The rows come back in a new untyped table, not in this DataTable.
            Using adapter As New OdbcDataAdapter(NewCommand(sql, values))
                adapter.Fill(table)
            End Using
            Return table
        End Function

        Public Function GetUserData() As DataTable
            ' Only company admins are listed, and the inner join drops any user whose CompanyID
            ' has no matching company.
            Return Fill("SELECT u.UserID, u.UserName, c.CompanyTitle FROM tblUser u INNER JOIN tblCompany c ON c.CompanyID = u.CompanyID WHERE u.IsCompanyAdmin = 1 ORDER BY u.UserID")
        End Function

        Public Function GetUserDataByKey(ByVal userID As Int64) As DataTable
            ' An unknown userID gives a table with zero rows, not Nothing.
            Return Fill("SELECT UserID, CompanyID, UserName, Password, RoleID, EmployeeCode, IsReviewer FROM tblUser WHERE UserID = ?", userID)
        End Function

        ''' <summary>
        ''' True when a user other than userID in that company has the name.
        ''' </summary>
        Public Function IsUserNameExists(ByVal userName As String, ByVal companyID As Integer, ByVal userID As Int64) As Boolean
            ' With userID 0 a name is checked against every user of the company, as for a new
            ' user; with the edited user's own ID that user keeps its name without a clash.
            Return Fill("SELECT UserID FROM tblUser WHERE UserName = ? AND CompanyID = ? AND UserID <> ?", userName, companyID, userID).Rows.Count > 0
        End Function

        Public Sub InsertRow(ByVal userID As Integer, ByVal userName As String, ByVal password As String, ByVal isCompanyAdmin As Boolean, ByVal isSuperAdmin As Boolean, ByVal companyID As Integer, ByVal isEmployee As Boolean, ByVal isReviewer As Boolean, ByVal employeeCode As String, ByVal roleID As Integer)
            ' UserID comes from the caller and is not generated here, and the ten values bind in
            ' the column order of the INSERT.
            NewCommand("INSERT INTO tblUser (UserID, UserName, Password, IsCompanyAdmin, IsSuperAdmin, CompanyID, IsEmployee, IsReviewer, EmployeeCode, RoleID) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                       userID, userName, password, isCompanyAdmin, isSuperAdmin, companyID, isEmployee, isReviewer, employeeCode, roleID).ExecuteNonQuery()
        End Sub

        Public Sub UpdateUserPassword(ByVal companyID As Integer, ByVal userID As Int64, ByVal password As String, ByVal employeeCode As String, ByVal roleID As Integer, ByVal userName As String, ByVal isReviewer As Boolean)
            ' Every editable column is overwritten, Password included, while IsCompanyAdmin,
            ' IsSuperAdmin and IsEmployee are left untouched; userID binds last to match the
            ' WHERE.
            NewCommand("UPDATE tblUser SET CompanyID = ?, Password = ?, EmployeeCode = ?, RoleID = ?, UserName = ?, IsReviewer = ? WHERE UserID = ?",
                       companyID, password, employeeCode, roleID, userName, isReviewer, userID).ExecuteNonQuery()
        End Sub

        Public Sub DeleteRow(ByVal userID As Int64)
            ' An unknown userID deletes nothing and raises no error.
            NewCommand("DELETE FROM tblUser WHERE UserID = ?", userID).ExecuteNonQuery()
        End Sub
    End Class
End Class
