''' <summary>
''' The rules that adding and editing rest on, read straight from the data classes.
''' </summary>
Public Class RuleTests
    <Fact>
    Public Sub UserNameExistsOnlyForAnotherUserOfTheSameCompany()
        Dim userID As Integer = SiteClient.AddUser("taken name", 2, 5)
        Dim boUser As New BO_User With {.Connection = New OdbcConnection(clsSmartUtility.GetConnectionString())}
        ' The same company and userID 0 find the name, while excluding its owner's ID or asking
        ' about another company does not.
        Assert.True(boUser.tblUser.IsUserNameExists("taken name", 2, 0))
        Assert.False(boUser.tblUser.IsUserNameExists("taken name", 2, userID))
        Assert.False(boUser.tblUser.IsUserNameExists("taken name", 1, 0))
    End Sub

    <Fact>
    Public Sub MaxNumberIsOneForAnEmptyTableAndHighestPlusOneOtherwise()
        Using connection As New OdbcConnection(clsSmartUtility.GetConnectionString())
            connection.Open()
            ' Everything runs in one transaction that is rolled back at the end, so emptying
            ' tblUser leaves the other tests' rows in place.
            Dim transaction As OdbcTransaction = connection.BeginTransaction()
            Dim command As New OdbcCommand("DELETE FROM tblUser", connection, transaction)
            command.ExecuteNonQuery()
            ' On an empty table COALESCE yields startNumber 0, plus 1 gives 1; after the row with
            ' UserID 41 is inserted, 41 + 1 gives 42.
            Assert.Equal(1L, clsSmartUtility.GetMaxNumber(connection, transaction, "tblUser", "UserID", Nothing, 0, 0))
            command.CommandText = "INSERT INTO tblUser (UserID, UserName, Password, CompanyID, RoleID) VALUES (41, 'x', 'x', 1, 1)"
            command.ExecuteNonQuery()
            Assert.Equal(42L, clsSmartUtility.GetMaxNumber(connection, transaction, "tblUser", "UserID", Nothing, 0, 0))
            transaction.Rollback()
        End Using
    End Sub
End Class
