<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the page does, run over HTTP against the started site as a browser runs it.
''' </summary>
Public Class PageTests
    Private Shared Function Selected(ByVal html As String, ByVal list As String) As String
        ' Gives the value of the first option marked selected after the named list's start, or an
        ' empty string when nothing matches, because a failed match has an empty group.
        Return Regex.Match(html, "name=""ctl00\$ContentPlaceHolder1\$" & list & """.*?<option selected=""selected"" value=""(\d+)""", RegexOptions.Singleline).Groups(1).Value
    End Function

    <Fact>
    Public Sub SignInGateSendsToLoginThenOpensThePage()
        Dim browser As New SiteClient
        browser.Open("CompanyAdmins.aspx")
        ' Without the session flag the page sends the browser to the sign-in page, and posting the
        ' form there brings it back.
        Assert.EndsWith("/AdminPanel/login.aspx", browser.Url.AbsolutePath)
        browser.Post("UserName", "admin", "Password", "admin")
        Assert.EndsWith("/AdminPanel/CompanyAdmins.aspx", browser.Url.AbsolutePath)
        Assert.Contains("Add Company Admin", browser.Html)
    End Sub

    <Fact>
    Public Sub ListShowsAdminWithItsCompany()
        ' The row pattern below expects the title that the test data gives company 2.
        SiteClient.AddUser("listed admin", 2, 4)
        Dim browser As SiteClient = SiteClient.SignedIn()
        Assert.Matches("listed admin</span>\s*</td><td>Contoso Ltd</td>", browser.Html)
    End Sub

    <Fact>
    Public Sub AddInsertsNextUserIDWithEncryptedPasswordOnce()
        ' Read before any post: the first insert must take exactly this ID, the highest UserID
        ' plus one.
        Dim nextID As Integer = CInt(SiteClient.Scalar("SELECT COALESCE(MAX(UserID), 0) + 1 FROM tblUser"))
        Dim browser As SiteClient = SiteClient.SignedIn()
        For attempt As Integer = 1 To 2
            ' The company change is posted first so that ddlRole holds company 1's roles before
            ' role 2 is posted; the second identical attempt must be refused.
            browser.Post("__EVENTTARGET", "ctl00$ContentPlaceHolder1$ddlCompany", "ddlCompany", "1")
            browser.Post("ddlCompany", "1", "txtAdminUserName", "new admin", "txtPassword", "secret", "txtConfirmPassword", "secret", "chkIsReviewer", "on", "ddlRole", "2", "btnInsert", "Insert")
        Next
        Assert.Contains("User Name already exists for this company", browser.Html)
        ' The duplicate is caught before inserting, so exactly one row carries the name.
        Assert.Equal(1, CInt(SiteClient.Scalar("SELECT COUNT(*) FROM tblUser WHERE UserName = 'new admin'")))
        Dim password As String = CStr(SiteClient.Scalar("SELECT Password FROM tblUser WHERE UserID = ? AND CompanyID = 1 AND RoleID = 2 AND IsReviewer = 1", nextID))
        Assert.NotEmpty(password)
        ' Differing from the typed text shows that the password was stored encrypted.
        Assert.NotEqual("secret", password)
        ' A 101-character name is expected to make saving fail, and the page must show the error
        ' text instead of failing.
        browser.Post("ddlCompany", "1", "txtAdminUserName", New String("x"c, 101), "txtPassword", "secret", "txtConfirmPassword", "secret", "ddlRole", "2", "btnInsert", "Insert")
        Assert.Contains("Could not save the company admin: ", browser.Html)
    End Sub

    <Fact>
    Public Sub CompanyChangeLoadsThatCompanysRoles()
        Dim browser As SiteClient = SiteClient.SignedIn()
        ' Posting ddlCompany as __EVENTTARGET imitates its automatic postback on change.
        browser.Post("__EVENTTARGET", "ctl00$ContentPlaceHolder1$ddlCompany", "ddlCompany", "3")
        Dim roles As String = Regex.Match(browser.Html, "ddlRole"".*?</select>", RegexOptions.Singleline).Value
        ' The pattern skips a value of 0, so only real roles are compared, in the title order that
        ' GetDatabyCompany sorts by.
        Assert.Equal({"Auditor", "Operator", "Supervisor"}, Regex.Matches(roles, "value=""[1-9]\d*"">(\w+)<").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
    End Sub

    <Fact>
    Public Sub EditFillsTheFormAndBlankPasswordKeepsTheStoredOne()
        Dim userID As Integer = SiteClient.AddUser("edited admin", 3, 7)
        Dim browser As SiteClient = SiteClient.SignedIn()
        browser.Open("CompanyAdmins.aspx?id=" & userID)
        Assert.Equal("3", Selected(browser.Html, "ddlCompany"))
        Assert.Equal("7", Selected(browser.Html, "ddlRole"))
        Assert.Contains("value=""edited admin""", browser.Html)
        Assert.Matches("checked=""checked""[^>]*chkIsReviewer|chkIsReviewer[^>]*checked=""checked""", browser.Html)
        Assert.Contains("value=""Update""", browser.Html)
        ' Blank password fields must keep the stored password, and leaving chkIsReviewer out of
        ' the post, as an unchecked box is, must clear IsReviewer.
        browser.Post("ddlCompany", "3", "txtAdminUserName", "renamed admin", "txtPassword", "", "txtConfirmPassword", "", "ddlRole", "8", "btnInsert", "Update")
        Assert.Equal("stored", SiteClient.Scalar("SELECT Password FROM tblUser WHERE UserID = ? AND UserName = 'renamed admin' AND RoleID = 8 AND IsReviewer = 0", userID))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRow()
        Dim userID As Integer = SiteClient.AddUser("deleted admin", 1, 1)
        Dim browser As SiteClient = SiteClient.SignedIn()
        ' Takes the control name of that row's delete link from its __doPostBack call; posting it
        ' as __EVENTTARGET clicks it without the browser's confirm step.
        Dim link As String = Regex.Match(browser.Html, "deleted admin</span>.*?__doPostBack\(&#39;([^&]+lnkDelete)", RegexOptions.Singleline).Groups(1).Value
        browser.Post("__EVENTTARGET", link)
        Assert.Null(SiteClient.Scalar("SELECT UserID FROM tblUser WHERE UserID = ?", userID))
        Assert.DoesNotContain("deleted admin", browser.Html)
    End Sub

    <Fact>
    Public Sub CancelReturnsToEmptyInsertForm()
        Dim browser As SiteClient = SiteClient.SignedIn()
        browser.Open("CompanyAdmins.aspx?id=" & SiteClient.AddUser("cancelled admin", 1, 3))
        browser.Post("btnCancel", "Cancel")
        ' PathAndQuery without ?id shows that Cancel leaves edit mode by sending the browser to
        ' the bare page.
        Assert.Equal("/AdminPanel/CompanyAdmins.aspx", browser.Url.PathAndQuery)
        Assert.Contains("value=""Insert""", browser.Html)
        Assert.DoesNotContain("value=""cancelled admin""", browser.Html)
    End Sub
End Class
