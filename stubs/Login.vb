' STAND-IN for the EMR's sign-in page (~/Login.aspx), which belongs to the rest of the EMR and is not part of
' this project. It asks for a user code only, keeps it in Session("USERCODE") and returns to ReturnUrl.
Namespace ASP
    Public Class login_aspx
        Inherits System.Web.UI.Page
        Implements System.Web.SessionState.IRequiresSessionState

        Protected Overrides Sub OnLoad(e As EventArgs)
            If Request.HttpMethod = "POST" AndAlso Request.Form("UserCode") <> "" Then
                Session("USERCODE") = Request.Form("UserCode")
                Response.Redirect(If(Request.QueryString("ReturnUrl"), "~/"))
            End If
            Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"">" &
                           "<label>User code <input name=""UserCode"" autofocus /></label> <button type=""submit"">Sign in</button>" &
                           "</form></body></html>")
        End Sub
    End Class
End Namespace
