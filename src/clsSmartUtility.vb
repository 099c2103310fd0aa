Public Class clsSmartUtility
    Public Shared Function GetConnectionString() As String
        Return ConfigurationManager.AppSettings("ConnectionString")
    End Function

    Public Shared Function GetAdminTheme() As String
        Return ConfigurationManager.AppSettings("AdminTheme")
    End Function

    ''' <summary>
    ''' The next free number of fieldName in tableName, read on the given connection and transaction:
    ''' the highest value + 1, or startNumber + 1 when no row counts. condition, when given, is a
    ''' WHERE condition with one ? that takes conditionValue.
    ''' </summary>
    Public Shared Function GetMaxNumber(ByVal connection As OdbcConnection, ByVal transaction As OdbcTransaction, ByVal tableName As String, ByVal fieldName As String,
                                        ByVal condition As String, ByVal conditionValue As Object, ByVal startNumber As Int64) As Int64
        Using command As New OdbcCommand("SELECT COALESCE(MAX(" & fieldName & "), ?) + 1 FROM " & tableName, connection, transaction)
            command.Parameters.AddWithValue("", startNumber)
            If condition IsNot Nothing Then
                command.CommandText &= " WHERE " & condition
                command.Parameters.AddWithValue("", conditionValue)
            End If
            Return Convert.ToInt64(command.ExecuteScalar())
        End Using
    End Function
End Class
