' Admin page for adding, editing and deleting company administrator users. Init turns away
' sessions not flagged as admin, and Load picks insert or update mode from the "id" query string,
' filling the form from the stored user row when updating. The save button and the grid delete
' share the page's one ODBC connection field: each opens it, runs a transaction through boUser,
' closes it in Finally and redirects back to this page. The role list always depends on the
' selected company, so the company must be set before a role can be chosen.
Imports System.Data.Odbc
Imports System.Data


Partial Class CompanyAdmins
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Set from the query string during display and update; a new page instance is built on every
    ''' request, so its value is not kept between postbacks.
    ''' </summary>
    Dim userID As Int64
    Dim boUser As New BO_User
    ''' <summary>
    ''' Created with the page but opened only inside the save and delete handlers.
    ''' </summary>
    Dim connectionTimeTrax As New OdbcConnection(clsSmartUtility.GetConnectionString)

    Protected Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
        Me.Page.Theme = clsSmartUtility.GetAdminTheme

    End Sub

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        ' Any session value other than "yes" sends the user to the login page before Load runs.
        If Session("IsAdminUser") Is Nothing Or Session("IsAdminUser") <> "yes" Then
            Response.Redirect("login.aspx")
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        boUser.Connection = connectionTimeTrax
        lblError.Text = ""

        If Not Page.IsPostBack Then
            ' A missing id means insert mode, and the button text set here doubles as the mode
            ' flag that btnInsert_Click tests.
            If Request.QueryString("id") Is Nothing Then ' if in insert mode
                btnInsert.Text = "Insert"
                pnlForm.GroupingText = "Add Company Admin"
            Else
                btnInsert.Text = "Update"
                pnlForm.GroupingText = "Update Company Admin"
                ' The password validators are switched off for updates because a blank password
                ' means the current one is kept.
                RFVPassword.Enabled = False
                RFVConfirmPassword.Enabled = False
                DisplaytblCompanyAdmin(CLng(Request.QueryString("ID")))

            End If
        End If

    End Sub

    ''' <summary>
    ''' Binds the company list first so its selection can be set, then reloads roles for that
    ''' company before selecting RoleID, because a role can be selected only once it is in the list.
    ''' </summary>
    Private Sub DisplaytblCompanyAdmin(Optional sysID As Int64 = 0)
        Dim dtblUser As DataTable
        Dim boRole As New BO_Role
        Dim dtblRole As DataTable
        ddlCompany.DataBind()

        userID = Convert.ToInt64(Request.QueryString("ID"))
        dtblUser = boUser.tblUser.GetUserDataByKey(userID)

        ddlCompany.SelectedValue = CStr(dtblUser.Rows(0).Item("CompanyID"))
        txtAdminUserName.Text = dtblUser.Rows(0).Item("UserName").ToString
        ddlRole.Items.Clear()
        ddlRole.Items.Add(New ListItem("Select", "0"))
        dtblRole = boRole.ST_tblRole.GetDatabyCompany(CInt(ddlCompany.SelectedValue))
        ddlRole.DataSource = dtblRole
        ddlRole.DataTextField = "RoleTitle"
        ddlRole.DataValueField = "RoleID"
        ddlRole.DataBind()

        ddlRole.SelectedValue = dtblUser.Rows(0).Item("RoleID").ToString
        ' The hidden field carries the employee code across the postback so the update can write
        ' it back.
        hidEmpCode.Value = dtblUser.Rows(0).Item("EmployeeCode").ToString()
        chkIsReviewer.Checked = CBool(dtblUser.Rows(0).Item("IsReviewer"))
    End Sub

    Protected Sub btnInsert_Click(sender As Object, e As EventArgs)
        Dim storedPassword As String = ""
        ' For an update with a blank password, the stored password is read before the transaction
        ' starts so the update can write it back unchanged.
        If btnInsert.Text <> "Insert" AndAlso txtPassword.Text = "" Then
            storedPassword = boUser.tblUser.GetUserDataByKey(Convert.ToInt64(Request.QueryString("ID"))).Rows(0).Item("Password").ToString
        End If
        connectionTimeTrax.Open()
        Dim transaction As OdbcTransaction = connectionTimeTrax.BeginTransaction()
        boUser.Transaction = transaction
        ' Encrypted even when the box is blank; in update mode that value is replaced by the
        ' stored password further down.
        Dim newPassword As String = clsSmartCrypto.EncryptPassword(txtPassword.Text)
        Dim empCode As String = hidEmpCode.Value.Trim
        Try
            If btnInsert.Text = "Insert" Then 'in insert mode

                ' The update branch passes the edited user's ID in this last position instead of
                ' 0.
                Dim userNameExists As Boolean = boUser.tblUser.IsUserNameExists(txtAdminUserName.Text, Convert.ToInt32(ddlCompany.SelectedValue), 0)
                If userNameExists Then
                    lblError.Text = "User Name already exists for this company"
                    ' Rolls back and leaves without redirecting, so the message stays visible; the
                    ' Finally block still closes the connection.
                    transaction.Rollback()
                    Exit Sub
                Else
                    Dim maxNo As Integer

                    ' The new UserID comes from GetMaxNumber on the same connection and
                    ' transaction that perform the insert.
                    maxNo = CInt(clsSmartUtility.GetMaxNumber(boUser.Connection, boUser.Transaction, "tblUser", "UserID", Nothing, 0, 0))
                    boUser.tblUser.InsertRow(maxNo, txtAdminUserName.Text, newPassword, True, False, Convert.ToInt32(ddlCompany.SelectedValue), False, chkIsReviewer.Checked, "", Convert.ToInt32(ddlRole.SelectedValue))
                End If

            Else 'in update mode 
                userID = Convert.ToInt64(Request.QueryString("ID"))
                Dim userNameExists As Boolean = boUser.tblUser.IsUserNameExists(txtAdminUserName.Text, Convert.ToInt32(ddlCompany.SelectedValue), userID)
                If userNameExists Then
                    lblError.Text = "User Name already exists for this company"
                    transaction.Rollback()
                    Exit Sub
                Else
                    If txtPassword.Text = "" Then
                        newPassword = storedPassword
                    End If
                    boUser.tblUser.UpdateUserPassword(CInt(ddlCompany.SelectedValue), userID, newPassword, empCode, Convert.ToInt32(ddlRole.SelectedValue), txtAdminUserName.Text, chkIsReviewer.Checked)
                End If

            End If
            transaction.Commit()
        Catch ex As Exception
            ' Any exception undoes the whole change and is shown; Exit Sub skips the redirect.
            transaction.Rollback()
            lblError.Text = "Could not save the company admin: " & ex.Message
            Exit Sub
        Finally
            connectionTimeTrax.Close()
        End Try
        Response.Redirect("CompanyAdmins.aspx")
    End Sub

    Protected Sub btnCancel_Click(sender As Object, e As EventArgs)
        Response.Redirect("CompanyAdmins.aspx")
    End Sub

    Protected Sub gvwList_RowDeleting(sender As Object, e As System.Web.UI.WebControls.GridViewDeleteEventArgs)
        Dim row As GridViewRow = gvwList.Rows(e.RowIndex)
        connectionTimeTrax.Open()
        Dim transaction As OdbcTransaction = connectionTimeTrax.BeginTransaction()
        boUser.Transaction = transaction
        Try
            ' The key comes from the lblID label inside the grid row, not from DataKeys.
            boUser.tblUser.DeleteRow(Convert.ToInt64(CType(row.FindControl("lblID"), Label).Text))

            transaction.Commit()
        Catch ex As Exception
            transaction.Rollback()
            ' On a failed delete the error is shown, the grid's own delete is cancelled, and Exit Sub
            ' skips the redirect, so the current page stays.
            lblError.Text = "Could not delete the company admin: " & ex.Message
            e.Cancel = True
            Exit Sub
        Finally
            connectionTimeTrax.Close()
        End Try
        Response.Redirect("CompanyAdmins.aspx")
    End Sub

    ''' <summary>
    ''' Rebuilds the role list from scratch, first adding a "Select" placeholder with value 0 and
    ''' then binding the chosen company's roles, so no role from a previous company remains.
    ''' </summary>
    Protected Sub ddlCompany_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlCompany.SelectedIndexChanged
        Dim boRole As New BO_Role
        Dim dtblRole As DataTable
        ddlRole.Items.Clear()
        ddlRole.Items.Add(New ListItem("Select", "0"))
        dtblRole = boRole.ST_tblRole.GetDatabyCompany(CInt(ddlCompany.SelectedValue))
        ddlRole.DataSource = dtblRole
        ddlRole.DataTextField = "RoleTitle"
        ddlRole.DataValueField = "RoleID"
        ddlRole.DataBind()
    End Sub

End Class
