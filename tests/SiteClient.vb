''' <summary>
''' Requests the site as a browser does: keeps the session cookie, follows redirects and posts the
''' page's hidden state fields back with the controls' values.
''' </summary>
Public Class SiteClient
    Public Const Site As String = "http://127.0.0.1:8080/AdminPanel/"
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New Net.CookieContainer})
    Public Property Html As String
    Public Property Url As Uri

    Public Shared Function SignedIn() As SiteClient
        Dim browser As New SiteClient
        browser.Open("login.aspx")
        browser.Post("UserName", "admin", "Password", "admin")
        Return browser
    End Function

    Public Sub Open(ByVal page As String)
        Read(client.GetAsync(Site & page).Result)
    End Sub

    ''' <summary>
    ''' Posts name/value pairs; a page control's name is given without its "ctl00$ContentPlaceHolder1$" prefix.
    ''' </summary>
    Public Sub Post(ByVal ParamArray pairs() As String)
        Dim fields As New Dictionary(Of String, String)
        For Each hidden As Match In Regex.Matches(Html, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            fields(hidden.Groups(1).Value) = hidden.Groups(2).Value
        Next
        For i As Integer = 0 To pairs.Length - 1 Step 2
            fields(If(Html.Contains("ctl00$ContentPlaceHolder1$" & pairs(i)), "ctl00$ContentPlaceHolder1$", "") & pairs(i)) = pairs(i + 1)
        Next
        Read(client.PostAsync(Url, New FormUrlEncodedContent(fields)).Result)
    End Sub

    Private Sub Read(ByVal response As HttpResponseMessage)
        Url = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
    End Sub

    ''' <summary>
    ''' The first value that a query on the site's database returns; values fill its ? in order.
    ''' </summary>
    Public Shared Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using connection As New OdbcConnection(clsSmartUtility.GetConnectionString()), command As New OdbcCommand(sql, connection)
            For Each value As Object In values
                command.Parameters.AddWithValue("", value)
            Next
            connection.Open()
            Return command.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Adds a company admin straight to the database and returns its UserID.
    ''' </summary>
    Public Shared Function AddUser(ByVal userName As String, ByVal companyID As Integer, ByVal roleID As Integer) As Integer
        Dim userID As Integer = CInt(Scalar("SELECT COALESCE(MAX(UserID), 0) + 1 FROM tblUser"))
        Scalar("INSERT INTO tblUser (UserID, UserName, Password, IsCompanyAdmin, CompanyID, IsReviewer, RoleID) VALUES (?, ?, 'stored', 1, ?, 1, ?)", userID, userName, companyID, roleID)
        Return userID
    End Function
End Class
