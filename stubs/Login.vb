' Stand-in for the CRM's sign-in page (~/Login.aspx), which is not rebuilt here. It asks only for
' a user name, with no password: a non-empty name is stored in Session("CRMUserID") and the
' visitor goes back to ReturnUrl; an empty name shows the form again.
Imports System.Web
Imports System.Web.UI

Namespace ASP
    Public Class login_aspx
        Inherits Page
        Implements System.Web.SessionState.IRequiresSessionState

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            Dim userName As String = Request.Form("UserName")
            If Not String.IsNullOrEmpty(userName) Then
                Session("CRMUserID") = userName
                Response.Redirect(If(Request.QueryString("ReturnUrl"), "~/CRM/CRMGroups.aspx"), True)
            End If
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            writer.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body>" &
                         "<form method=""post""><label>User name <input type=""text"" name=""UserName"" /></label>" &
                         "<input type=""submit"" value=""Sign in"" /></form></body></html>")
        End Sub
    End Class
End Namespace
