' Builds the server-control tree for an admin page that adds, edits and lists company admin
' accounts, on top of the inherited CompanyAdmins class. The constructor fills three shared fields
' once: the page's string resource, and the wrapped list of the six files the page depends on.
' FrameworkInitialize then points the page at that resource and calls __BuildControlTree. That
' call registers a content builder which nests pnlMain, then pnlForm and pnlList, and each
' control's own builder. Each builder stores its new control in the inherited field of the same
' name before configuring it, so inherited handlers such as btnInsert_Click and
' gvwList_RowDeleting can reach it. Data sources are linked only by ID: odsCompany fills
' ddlCompany, odsRole takes ddlCompany's selected value, and odsList fills gvwList.
Imports System.Collections.Specialized
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Page class for ~/AdminPanel/CompanyAdmins.aspx; implementing IRequiresSessionState gives its
''' handlers read/write access to session state.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope>
Public Class adminpanel_companyadmins_aspx
    Inherits CompanyAdmins
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared across every instance of this page; the first constructed instance sets it to True
    ''' once the two fields below are filled.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the string resource read once by the first instance; FrameworkInitialize points each
    ''' instance at it so the resource-based literal controls can slice their markup from it.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped dependency list built once from the six paths in the constructor and attached to
    ''' each instance in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode>
    Public Sub New()
        ' Sets the page's location so relative paths used later resolve against ~/AdminPanel/,
        ' e.g. "mstAdmin.master" and the grid's "CompanyAdmins.aspx?id={0}" links.
        Me.AppRelativeVirtualPath = "~/AdminPanel/CompanyAdmins.aspx"
        ' Runs only while the shared flag is False, so the resource read and the dependency list
        ' are built by the first instance and reused afterwards.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' The upper bound 5 gives six slots, indices 0 through 5, one per path below.
            Dim dependencies(5) As String
            dependencies(0) = "~/AdminPanel/CompanyAdmins.aspx"
            dependencies(1) = "~/AdminPanel/AdminMenu.ascx"
            dependencies(2) = "~/AdminPanel/AdminMenu.ascx.vb"
            dependencies(3) = "~/AdminPanel/mstAdmin.master"
            dependencies(4) = "~/AdminPanel/mstAdmin.master.vb"
            dependencies(5) = "~/AdminPanel/CompanyAdmins.aspx.vb"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            ' The flag is set only after both shared values are assigned, so later instances skip
            ' straight past this block.
            __initialized = True
        End If
        ' This sits outside the once-only block, so it is applied on every page construction, to
        ' the Server object of the request being handled.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False stops the page from wiring Page_Load-style methods by name; events reach
    ''' code only through explicit AddHandler calls like those on btnInsert, btnCancel and gvwList.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Red error label stored in the inherited lblError field; nothing in this class sets its text,
    ''' so any message comes from inherited code.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControllblError() As Label
        Dim ctrl As New Label()
        lblError = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblError"
        ctrl.CssClass = "all"
        ctrl.ForeColor = System.Drawing.Color.Red
        Return ctrl
    End Function

    ''' <summary>
    ''' Placeholder entry whose value "0" is the same string RFVCompany treats as "nothing chosen".
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control3() As ListItem
        Dim item As New ListItem()
        item.Value = "0"
        item.Text = "Select Company"
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
        Dim item As ListItem = __BuildControl__control3()
        __ctrl.Add(item)
    End Sub

    ''' <summary>
    ''' AppendDataBoundItems keeps the "Select Company" placeholder at index 0 ahead of the rows
    ''' odsCompany binds, instead of having binding replace it. AutoPostBack posts the form whenever
    ''' the selection changes, and odsRole's pCompanyID parameter reads this list's SelectedValue on
    ''' that post.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlddlCompany() As DropDownList
        Dim ctrl As New DropDownList()
        ddlCompany = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ddlCompany"
        ctrl.AppendDataBoundItems = True
        ctrl.CssClass = "all"
        ctrl.DataSourceID = "odsCompany"
        ctrl.DataTextField = "CompanyTitle"
        ctrl.DataValueField = "CompanyID"
        ctrl.Width = New Unit(150.0R, UnitType.Pixel)
        ctrl.AutoPostBack = True
        __BuildControl__control2(ctrl.Items)
        Return ctrl
    End Function

    ''' <summary>
    ''' With InitialValue "0", leaving the placeholder selected counts as empty, so the form fails
    ''' validation until a real company is picked; the "*" appears only while the check fails
    ''' because Display is Dynamic.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlRFVCompany() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        RFVCompany = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RFVCompany"
        ctrl.ControlToValidate = "ddlCompany"
        ctrl.CssClass = "all"
        ctrl.Display = ValidatorDisplay.Dynamic
        ctrl.ErrorMessage = "*"
        ctrl.InitialValue = "0"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field rendered inside the form; nothing in this class reads or writes its value.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlhidEmpCode() As HiddenField
        Dim ctrl As New HiddenField()
        hidEmpCode = ctrl
        ctrl.ID = "hidEmpCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' MaxLength 100 is enforced by the browser on typed input; RFVAdminUserName below rejects a
    ''' blank value.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControltxtAdminUserName() As TextBox
        Dim ctrl As New TextBox()
        txtAdminUserName = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtAdminUserName"
        ctrl.CssClass = "all"
        ctrl.MaxLength = 100
        ctrl.Width = New Unit(100.0R, UnitType.Pixel)
        Return ctrl
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlRFVAdminUserName() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        RFVAdminUserName = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RFVAdminUserName"
        ctrl.ControlToValidate = "txtAdminUserName"
        ctrl.CssClass = "all"
        ctrl.Display = ValidatorDisplay.Dynamic
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Password mode masks input and does not write the typed value back into the page after a
    ''' postback, so the user must retype it whenever the page comes back, for example after a
    ''' server-side validation failure.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControltxtPassword() As TextBox
        Dim ctrl As New TextBox()
        txtPassword = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtPassword"
        ctrl.CssClass = "all"
        ctrl.MaxLength = 100
        ctrl.TextMode = TextBoxMode.Password
        ctrl.Width = New Unit(100.0R, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Required check on the password box; the matching check against the confirm box is done by
    ''' CoVPassword.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlRFVPassword() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        RFVPassword = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RFVPassword"
        ctrl.ControlToValidate = "txtPassword"
        ctrl.CssClass = "all"
        ctrl.Display = ValidatorDisplay.Dynamic
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Second password box; CoVPassword compares it against txtPassword.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControltxtConfirmPassword() As TextBox
        Dim ctrl As New TextBox()
        txtConfirmPassword = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtConfirmPassword"
        ctrl.CssClass = "all"
        ctrl.MaxLength = 100
        ctrl.TextMode = TextBoxMode.Password
        ctrl.Width = New Unit(100.0R, UnitType.Pixel)
        Return ctrl
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlRFVConfirmPassword() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        RFVConfirmPassword = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RFVConfirmPassword"
        ctrl.ControlToValidate = "txtConfirmPassword"
        ctrl.CssClass = "all"
        ctrl.Display = ValidatorDisplay.Dynamic
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    ''' <summary>
    ''' Compares txtConfirmPassword against txtPassword and shows the mismatch message when they
    ''' differ. A compare validator passes when its input is empty, which is why RFVConfirmPassword
    ''' also guards this box.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlCoVPassword() As CompareValidator
        Dim ctrl As New CompareValidator()
        CoVPassword = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CoVPassword"
        ctrl.ControlToCompare = "txtPassword"
        ctrl.ControlToValidate = "txtConfirmPassword"
        ctrl.CssClass = "all"
        ctrl.ErrorMessage = "Password and Confirm Password did not match"
        ctrl.Display = ValidatorDisplay.Dynamic
        Return ctrl
    End Function

    ''' <summary>
    ''' Checkbox stored in the inherited chkIsReviewer field; this class does not read its state.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlchkIsReviewer() As CheckBox
        Dim ctrl As New CheckBox()
        chkIsReviewer = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "chkIsReviewer"
        Return ctrl
    End Function

    ''' <summary>
    ''' Placeholder for the role list; its value "0" is what RF1 treats as no selection.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control5() As ListItem
        Dim item As New ListItem()
        item.Value = "0"
        item.Text = "Select Role"
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control4(ByVal __ctrl As ListItemCollection)
        Dim item As ListItem = __BuildControl__control5()
        __ctrl.Add(item)
    End Sub

    ''' <summary>
    ''' Role list sized at 250 px, with AppendDataBoundItems keeping "Select Role" first if rows are
    ''' bound later. No DataSourceID is assigned here, so any role rows must be bound from
    ''' elsewhere, e.g. from odsRole.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlddlRole() As DropDownList
        Dim ctrl As New DropDownList()
        ddlRole = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ddlRole"
        ctrl.AppendDataBoundItems = True
        ctrl.Width = New Unit(250.0R, UnitType.Pixel)
        __BuildControl__control4(ctrl.Items)
        Return ctrl
    End Function

    ''' <summary>
    ''' InitialValue "0" rejects the "Select Role" placeholder. Display is left at its default, so
    ''' the "*" keeps its space in the layout even when hidden.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlRF1() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        RF1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RF1"
        ctrl.ControlToValidate = "ddlRole"
        ctrl.ErrorMessage = "*"
        ctrl.InitialValue = "0"
        Return ctrl
    End Function

    ''' <summary>
    ''' Reads ddlCompany.SelectedValue at select time and converts it to Int32 as pCompanyID; e.g.
    ''' choosing a company whose value is "7" passes 7, and the placeholder passes 0.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control7() As ControlParameter
        Dim param As New ControlParameter()
        param.ControlID = "ddlCompany"
        param.Name = "pCompanyID"
        param.PropertyName = "SelectedValue"
        param.Type = TypeCode.Int32
        Return param
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control6(ByVal __ctrl As ParameterCollection)
        Dim param As ControlParameter = __BuildControl__control7()
        __ctrl.Add(param)
    End Sub

    ''' <summary>
    ''' The '+' in TypeName is .NET nested-type syntax: ST_tblRoleDataTable declared inside BO_Role.
    ''' GetDatabyCompany is invoked with the single pCompanyID parameter added by
    ''' __BuildControl__control6.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlodsRole() As ObjectDataSource
        Dim ctrl As New ObjectDataSource()
        odsRole = ctrl
        ctrl.ID = "odsRole"
        ctrl.SelectMethod = "GetDatabyCompany"
        ctrl.TypeName = "BO_Role+ST_tblRoleDataTable"
        __BuildControl__control6(ctrl.SelectParameters)
        Return ctrl
    End Function

    ''' <summary>
    ''' CausesValidation is left at its default True, so every validator on the page must pass
    ''' client-side before the post that raises the inherited btnInsert_Click.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlbtnInsert() As Button
        Dim ctrl As New Button()
        btnInsert = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btnInsert"
        ctrl.Text = "Insert"
        ctrl.CssClass = "quote_dropdown"
        AddHandler ctrl.Click, AddressOf btnInsert_Click
        Return ctrl
    End Function

    ''' <summary>
    ''' CausesValidation False lets the user cancel with required fields still blank or the
    ''' passwords mismatched; the Click goes to the inherited btnCancel_Click.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlbtnCancel() As Button
        Dim ctrl As New Button()
        btnCancel = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btnCancel"
        ctrl.CausesValidation = False
        ctrl.Text = "Cancel"
        ctrl.CssClass = "quote_dropdown"
        AddHandler ctrl.Click, AddressOf btnCancel_Click
        Return ctrl
    End Function

    ''' <summary>
    ''' Children are added in render order, so static markup slices and controls interleave exactly
    ''' as they appear on the page. The resource slices are contiguous: each offset is the previous
    ''' offset plus its length, e.g. 0+358=358, 358+398=756, 756+406=1162, up to 1974+411=2385.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlpnlForm() As Panel
        Dim ctrl As New Panel()
        pnlForm = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "pnlForm"
        ctrl.Width = New Unit(625.0R, UnitType.Pixel)
        Dim parser As IParserAccessor = ctrl
        ' The arguments are an offset and a length into the shared string resource; the True flag
        ' marks that slice as ASCII-only text.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 358, True))
        Dim errorLabel As Label = __BuildControllblError()
        parser.AddParsedSubObject(errorLabel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(358, 398, True))
        Dim companyList As DropDownList = __BuildControlddlCompany()
        parser.AddParsedSubObject(companyList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim companyValidator As RequiredFieldValidator = __BuildControlRFVCompany()
        parser.AddParsedSubObject(companyValidator)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim empCodeField As HiddenField = __BuildControlhidEmpCode()
        parser.AddParsedSubObject(empCodeField)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(756, 406, True))
        Dim userNameBox As TextBox = __BuildControltxtAdminUserName()
        parser.AddParsedSubObject(userNameBox)
        Dim userNameValidator As RequiredFieldValidator = __BuildControlRFVAdminUserName()
        parser.AddParsedSubObject(userNameValidator)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1162, 405, True))
        Dim passwordBox As TextBox = __BuildControltxtPassword()
        parser.AddParsedSubObject(passwordBox)
        Dim passwordValidator As RequiredFieldValidator = __BuildControlRFVPassword()
        parser.AddParsedSubObject(passwordValidator)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1567, 407, True))
        Dim confirmBox As TextBox = __BuildControltxtConfirmPassword()
        parser.AddParsedSubObject(confirmBox)
        Dim confirmValidator As RequiredFieldValidator = __BuildControlRFVConfirmPassword()
        parser.AddParsedSubObject(confirmValidator)
        Dim compareValidator As CompareValidator = __BuildControlCoVPassword()
        parser.AddParsedSubObject(compareValidator)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1974, 411, True))
        Dim reviewerBox As CheckBox = __BuildControlchkIsReviewer()
        parser.AddParsedSubObject(reviewerBox)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2385, 382, True))
        Dim roleList As DropDownList = __BuildControlddlRole()
        parser.AddParsedSubObject(roleList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim roleValidator As RequiredFieldValidator = __BuildControlRF1()
        parser.AddParsedSubObject(roleValidator)
        Dim roleSource As ObjectDataSource = __BuildControlodsRole()
        parser.AddParsedSubObject(roleSource)
        ' Static markup that closes the role cell and row, then opens the centered cell holding
        ' the Insert and Cancel buttons.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td align=""center"" colspan=""2"" style=""font-weight: bold; height: 1px; background-color: #f5f5f5"">" & vbCrLf & "                        "))
        Dim insertButton As Button = __BuildControlbtnInsert()
        parser.AddParsedSubObject(insertButton)
        Dim cancelButton As Button = __BuildControlbtnCancel()
        parser.AddParsedSubObject(cancelButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "            </table>" & vbCrLf & "        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Content shown by gvwList when odsList returns no rows.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control8(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    No Records" & vbCrLf & "                "))
    End Sub

    ''' <summary>
    ''' TextBox used by the hidden UserID column's edit template; its text comes from
    ''' __DataBinding__control12.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control12() As TextBox
        Dim ctrl As New TextBox()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "TextBox1"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control12
        Return ctrl
    End Function

    ''' <summary>
    ''' Runs when the row's controls are data-bound. GetDataItem is non-null only while a row's data
    ''' item is being bound, and Eval("UserID") reads that field from it, converted to text with the
    ''' current culture.
    ''' </summary>
    Public Sub __DataBinding__control12(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As TextBox = CType(sender, TextBox)
        If Me.Page.GetDataItem() IsNot Nothing Then
            target.Text = Convert.ToString(Me.Eval("UserID"), CultureInfo.CurrentCulture)
        End If
    End Sub

    ''' <summary>
    ''' Fills one edit-mode cell of the UserID column with padding literals around TextBox1.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control11(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Dim idBox As TextBox = __BuildControl__control12()
        parser.AddParsedSubObject(idBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Two-way extraction for the edit template: finds TextBox1 in the row and returns its text
    ''' under the key "UserID". If the box is absent the returned dictionary is empty rather than
    ''' Nothing.
    ''' </summary>
    <DebuggerNonUserCode>
    Public Function __ExtractValues__control11(ByVal __container As Control) As IOrderedDictionary
        Dim idBox As TextBox = CType(__container.FindControl("TextBox1"), TextBox)
        Dim values As New OrderedDictionary()
        If idBox IsNot Nothing Then
            values("UserID") = idBox.Text
        End If
        Return values
    End Function

    ''' <summary>
    ''' Read-only label for the UserID column's item template, filled by __DataBinding__control14.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control14() As Label
        Dim ctrl As New Label()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblID"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control14
        Return ctrl
    End Function

    ''' <summary>
    ''' Same binding rule as __DataBinding__control12: only while a data item is bound, writing
    ''' UserID as text into lblID.
    ''' </summary>
    Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Label = CType(sender, Label)
        If Me.Page.GetDataItem() IsNot Nothing Then
            target.Text = Convert.ToString(Me.Eval("UserID"), CultureInfo.CurrentCulture)
        End If
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control13(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Dim idLabel As Label = __BuildControl__control14()
        parser.AddParsedSubObject(idLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Read-only counterpart of __ExtractValues__control11: returns lblID's text under "UserID", or
    ''' an empty dictionary if the label is missing.
    ''' </summary>
    <DebuggerNonUserCode>
    Public Function __ExtractValues__control13(ByVal __container As Control) As IOrderedDictionary
        Dim idLabel As Label = CType(__container.FindControl("lblID"), Label)
        Dim values As New OrderedDictionary()
        If idLabel IsNot Nothing Then
            values("UserID") = idLabel.Text
        End If
        Return values
    End Function

    ''' <summary>
    ''' UserID column with both an item and an edit template, each paired with its extractor.
    ''' Visible False keeps the column out of the rendered grid.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control10() As TemplateField
        Dim field As New TemplateField()
        field.EditItemTemplate = New CompiledBindableTemplateBuilder(AddressOf __BuildControl__control11, AddressOf __ExtractValues__control11)
        field.ItemTemplate = New CompiledBindableTemplateBuilder(AddressOf __BuildControl__control13, AddressOf __ExtractValues__control13)
        field.Visible = False
        field.HeaderText = "UserID"
        Return field
    End Function

    ''' <summary>
    ''' Label that shows the row's UserName, set by __DataBinding__control17.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control17() As Label
        Dim ctrl As New Label()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblAdminUserName"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control17
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes the bound row's UserName into lblAdminUserName, skipping the assignment when no data
    ''' item is current.
    ''' </summary>
    Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Label = CType(sender, Label)
        If Me.Page.GetDataItem() IsNot Nothing Then
            target.Text = Convert.ToString(Me.Eval("UserName"), CultureInfo.CurrentCulture)
        End If
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control16(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Dim nameLabel As Label = __BuildControl__control17()
        parser.AddParsedSubObject(nameLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            " & vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Returns lblAdminUserName's text under "UserName", or an empty dictionary when the label
    ''' can't be found.
    ''' </summary>
    <DebuggerNonUserCode>
    Public Function __ExtractValues__control16(ByVal __container As Control) As IOrderedDictionary
        Dim nameLabel As Label = CType(__container.FindControl("lblAdminUserName"), Label)
        Dim values As New OrderedDictionary()
        If nameLabel IsNot Nothing Then
            values("UserName") = nameLabel.Text
        End If
        Return values
    End Function

    ''' <summary>
    ''' Visible "Admin User Name" column; it has no edit template, so its label shows in every row
    ''' state.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control15() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(AddressOf __BuildControl__control16, AddressOf __ExtractValues__control16)
        field.HeaderText = "Admin User Name"
        Return field
    End Function

    ''' <summary>
    ''' Plain bound column displaying each row's CompanyTitle.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control18() As BoundField
        Dim field As New BoundField()
        field.DataField = "CompanyTitle"
        field.HeaderText = "Company Name"
        Return field
    End Function

    ''' <summary>
    ''' Builds each row's Edit link by substituting UserID into {0}; a row with UserID 12 links to
    ''' CompanyAdmins.aspx?id=12, which reloads this same page with that id in the query string.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control19() As HyperLinkField
        Dim field As New HyperLinkField()
        field.Text = "Edit"
        field.DataNavigateUrlFormatString = "CompanyAdmins.aspx?id={0}"
        Dim urlFields(0) As String
        urlFields(0) = "UserID"
        field.DataNavigateUrlFields = urlFields
        Return field
    End Function

    ''' <summary>
    ''' CommandName "Delete" makes the grid treat the click as a row delete, raising RowDeleting,
    ''' which is wired to gvwList_RowDeleting. CausesValidation False keeps the blank add/edit form
    ''' above from blocking the delete.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control22() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lnkDelete"
        ctrl.Text = "Delete"
        ctrl.CausesValidation = False
        ctrl.CommandName = "Delete"
        Return ctrl
    End Function

    ''' <summary>
    ''' Attaches a browser confirm dialog to lnkDelete, found by ID within the same row; choosing
    ''' cancel stops the postback, so no delete event is raised.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control23() As AjaxControlToolkit.ConfirmButtonExtender
        Dim ctrl As New AjaxControlToolkit.ConfirmButtonExtender()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cbeConfirmDelete"
        ctrl.TargetControlID = "lnkDelete"
        ctrl.ConfirmText = "Are you sure you want to delete record"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds one delete cell: the link button followed by its confirm extender.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control21(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Dim deleteLink As LinkButton = __BuildControl__control22()
        parser.AddParsedSubObject(deleteLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Dim confirmExtender As AjaxControlToolkit.ConfirmButtonExtender = __BuildControl__control23()
        parser.AddParsedSubObject(confirmExtender)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Passing Nothing as the extractor means this column contributes no values when the grid
    ''' collects row data; ShowHeader False leaves its header cell blank.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControl__control20() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(AddressOf __BuildControl__control21, Nothing)
        field.ShowHeader = False
        Return field
    End Function

    ''' <summary>
    ''' Column order is fixed here: hidden UserID, admin user name, company name, Edit link, Delete
    ''' link.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control9(ByVal __ctrl As DataControlFieldCollection)
        Dim idField As TemplateField = __BuildControl__control10()
        __ctrl.Add(idField)
        Dim nameField As TemplateField = __BuildControl__control15()
        __ctrl.Add(nameField)
        Dim companyField As BoundField = __BuildControl__control18()
        __ctrl.Add(companyField)
        Dim editField As HyperLinkField = __BuildControl__control19()
        __ctrl.Add(editField)
        Dim deleteField As TemplateField = __BuildControl__control20()
        __ctrl.Add(deleteField)
    End Sub

    ''' <summary>
    ''' Gives the grid's header row the "heading" CSS class.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControl__control24(ByVal __ctrl As TableItemStyle)
        __ctrl.CssClass = "heading"
    End Sub

    ''' <summary>
    ''' AutoGenerateColumns False limits the grid to the five columns added above. Rows come from
    ''' odsList via DataSourceID, and delete clicks are routed to gvwList_RowDeleting.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlgvwList() As GridView
        Dim ctrl As New GridView()
        gvwList = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.EmptyDataTemplate = New CompiledTemplateBuilder(AddressOf __BuildControl__control8)
        ctrl.ID = "gvwList"
        ctrl.AutoGenerateColumns = False
        ctrl.CssClass = "all"
        ctrl.DataSourceID = "odsList"
        ctrl.Width = New Unit(600.0R, UnitType.Pixel)
        __BuildControl__control9(ctrl.Columns)
        __BuildControl__control24(ctrl.HeaderStyle)
        AddHandler ctrl.RowDeleting, AddressOf gvwList_RowDeleting
        Return ctrl
    End Function

    ''' <summary>
    ''' Calls GetUserData on the nested type tblUserDataTable inside BO_User with no parameters, so
    ''' the grid is not filtered by the selected company.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlodsList() As ObjectDataSource
        Dim ctrl As New ObjectDataSource()
        odsList = ctrl
        ctrl.ID = "odsList"
        ctrl.SelectMethod = "GetUserData"
        ctrl.TypeName = "BO_User+tblUserDataTable"
        Return ctrl
    End Function

    ''' <summary>
    ''' Feeds ddlCompany through GetDataForDropDown. It sits in pnlList, but ddlCompany finds it by
    ''' ID through the shared naming container, so it need not sit beside the list.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlodsCompany() As ObjectDataSource
        Dim ctrl As New ObjectDataSource()
        odsCompany = ctrl
        ctrl.ID = "odsCompany"
        ctrl.SelectMethod = "GetDataForDropDown"
        ctrl.TypeName = "BO_Company+tblCompanyDataTable"
        Return ctrl
    End Function

    ''' <summary>
    ''' GroupingText renders the panel as a fieldset with "LIST" as its legend. The grid is added
    ''' before its data source, so the controls render in the order added.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlpnlList() As Panel
        Dim ctrl As New Panel()
        pnlList = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "pnlList"
        ctrl.Width = New Unit(625.0R, UnitType.Pixel)
        ctrl.GroupingText = "LIST"
        ctrl.CssClass = "all"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim grid As GridView = __BuildControlgvwList()
        parser.AddParsedSubObject(grid)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim listSource As ObjectDataSource = __BuildControlodsList()
        parser.AddParsedSubObject(listSource)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim companySource As ObjectDataSource = __BuildControlodsCompany()
        parser.AddParsedSubObject(companySource)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Outer panel with its own fieldset legend, holding the form panel above the list panel with
    ''' line breaks between them.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Function __BuildControlpnlMain() As Panel
        Dim ctrl As New Panel()
        pnlMain = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "pnlMain"
        ctrl.Width = New Unit(625.0R, UnitType.Pixel)
        ctrl.GroupingText = "Add/Edit Company Admins"
        ctrl.CssClass = "all"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        "))
        Dim formPanel As Panel = __BuildControlpnlForm()
        parser.AddParsedSubObject(formPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        "))
        Dim listPanel As Panel = __BuildControlpnlList()
        parser.AddParsedSubObject(listPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builder for the content placed into the master page's ContentPlaceHolder1; its only control
    ''' is pnlMain.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControlContent1(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim mainPanel As Panel = __BuildControlpnlMain()
        parser.AddParsedSubObject(mainPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    ''' <summary>
    ''' The master page is set before the content template is registered, and the
    ''' "ContentPlaceHolder1" name must match a placeholder ID in mstAdmin.master for the content to
    ''' appear.
    ''' </summary>
    <DebuggerNonUserCode>
    Private Sub __BuildControlTree(ByVal __ctrl As adminpanel_companyadmins_aspx)
        __ctrl.MasterPageFile = "mstAdmin.master"
        __ctrl.Title = "Add/Edit Company Admins"
        Me.InitializeCulture()
        Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(AddressOf __BuildControlContent1))
    End Sub

    ''' <summary>
    ''' The order matters: the resource pointer must be set before the tree is built, because every
    ''' resource-based literal slices its text from it. Dependencies are attached afterwards, and
    ''' ValidateInput then makes later reads of form and query-string values subject to request
    ''' validation.
    ''' </summary>
    <DebuggerNonUserCode>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed constant for this page type, the same for every instance.
    ''' </summary>
    <DebuggerNonUserCode>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 480717499
    End Function

    <DebuggerNonUserCode>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
