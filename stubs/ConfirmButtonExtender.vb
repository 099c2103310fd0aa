' Stand-in for AjaxControlToolkit.ConfirmButtonExtender (the package is not served here): it makes
' the browser ask ConfirmText before its target control posts back. It needs no ScriptManager.
Namespace AjaxControlToolkit
    Public Class ConfirmButtonExtender
        Inherits Control

        Public Property TargetControlID As String
        Public Property ConfirmText As String

        ''' <summary>
        ''' The target is looked up in this control's naming container (a grid row); Cancel in the
        ''' browser returns false from its click, so it does not post back.
        ''' </summary>
        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            Dim target As Object = NamingContainer.FindControl(TargetControlID)
            target.OnClientClick = "return confirm(" & HttpUtility.JavaScriptStringEncode(ConfirmText, True) & ");"
        End Sub
    End Class
End Namespace
