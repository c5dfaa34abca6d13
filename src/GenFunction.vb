Imports System.IO
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI

''' <summary>
''' Helpers shared by the CRM pages: the session gate, page scripts and the error log.
''' </summary>
Public Class GenFunction
    ''' <summary>
    ''' Sends a visitor with no CRM user in the session to the sign-in page (the forms loginUrl in
    ''' web.config), with the page to come back to, and ends the request.
    ''' </summary>
    Public Sub CheckCRMSession()
        Dim context As HttpContext = HttpContext.Current
        If context.Session("CRMUserID") Is Nothing Then
            context.Response.Redirect(FormsAuthentication.LoginUrl & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
        End If
    End Sub

    ''' <summary>
    ''' Runs the script in the browser when the response arrives, on a full load and on an async
    ''' postback alike. The line break keeps it apart from the next script in the same block.
    ''' </summary>
    Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTags As Boolean)
        ScriptManager.RegisterStartupScript(page, page.GetType(), script, script & vbCrLf, addScriptTags)
    End Sub

    ''' <summary>
    ''' Appends one line to App_Data/ErrorLog.log: the time, the message, the exception's text and
    ''' the two extra strings when they are not empty.
    ''' </summary>
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal extraInfo1 As String, ByVal extraInfo2 As String)
        Dim folder As String = HttpContext.Current.Server.MapPath("~/App_Data")
        Directory.CreateDirectory(folder)
        Dim line As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & " | " & ex.ToString().Replace(Environment.NewLine, " ")
        If extraInfo1 <> "" Then line &= " | " & extraInfo1
        If extraInfo2 <> "" Then line &= " | " & extraInfo2
        File.AppendAllText(Path.Combine(folder, "ErrorLog.log"), line & Environment.NewLine)
    End Sub
End Class
