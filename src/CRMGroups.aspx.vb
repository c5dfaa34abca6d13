' Shows the CRM subgroups as an HTML table written into the CRMGroupsDtls container of the page.
' Page_Load checks the CRM session on every request and builds the table only on the first load;
' btnloadrpt_Click rebuilds it on the async postback raised by the hidden btnloadrpt button.
' FillGroupRepeater reads the rows from CrmBLL.GetSubGroups and writes either the table or a "No
' Data Found" message with a warning script.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports System.Data
Imports System.Web.UI.HtmlControls
Imports System.Reflection
Imports System.Text

Partial Public Class CRM_CRMGroups
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Helper used for the session check, client script registration and error logging; each page
    ''' instance creates its own.
    ''' </summary>
    Dim _genFn As New GenFunction
    ''' <summary>
    ''' Data access for the subgroup rows; created with each page instance.
    ''' </summary>
    Dim _crmBll As New Cylaza.Sysatro.CAS.Domain.CrmBLL
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs before anything else on every request, including postbacks.
        _genFn.CheckCRMSession()
        ' Only the first GET builds the table; a later reload goes through btnloadrpt_Click.
        If IsPostBack = False Then
            FillGroupRepeater()
        End If
    End Sub
    ''' <summary>
    ''' Builds the markup in a StringBuilder and assigns it in one step to InnerHtml, so any earlier
    ''' table is replaced, not appended to.
    ''' </summary>
    Public Sub FillGroupRepeater()
        Dim dtSGMrecords As DataTable
        dtSGMrecords = _crmBll.GetSubGroups()
        Dim sb As New StringBuilder
        If dtSGMrecords.Rows.Count > 0 Then
            sb.AppendLine("<table style ='width:100%;margin-top:0px;' class='table' >")
            sb.AppendLine("<thead class='theadstyle CRMColor' style='height:5px'>")
            sb.AppendLine("<tr style='height: 30px;' >")
            sb.AppendLine("<td  style='width:10% ;text-align:center '>")
            sb.AppendLine("<b>" + "Sl#" + "</b>")
            sb.AppendLine("</td>")
            sb.AppendLine("<td  style='width:60% '>")
            sb.AppendLine("<b>" + "Groups" + "</b>")
            sb.AppendLine("</td>")
            sb.AppendLine("<td style=' width:25% '>")
            sb.AppendLine("<b>" + "Status" + "</b>")
            sb.AppendLine("</td>")
            sb.AppendLine("<td style='width:5% '>")
            sb.AppendLine("</td>")
            sb.AppendLine("<td  style='width: 5%;'>")
            sb.AppendLine("</td>")
            sb.AppendLine("</tr>")
            sb.AppendLine("</thead>")
            sb.AppendLine("<tbody>")
            ' Running row number, 1 for the first row, counting display order independent of any
            ' column value.
            Dim SlNo As Integer = 0
            For Each drSGMrecords As DataRow In dtSGMrecords.Rows
                sb.AppendLine("<tr>")
                sb.AppendLine("<td style='width:10%;' class='crmtd1 CrmTdBorder'>")
                SlNo += 1
                sb.AppendLine(SlNo)
                sb.AppendLine("</td>")
                sb.AppendLine("<td class='CrmTdBorder' style='width: 60%;'>")
                sb.AppendLine("<div class='crmtddiv CRMFontColor' >")
                ' Group name and agent count are both HTML-encoded; for example SGC_DESC "Sales"
                ' and AGENTSCOUNT 4 give "Sales  (4)", and a null SGC_DESC gives "  (4)".
                sb.AppendLine(HttpUtility.HtmlEncode(If(IsDBNull(drSGMrecords("SGC_DESC")) = False, drSGMrecords("SGC_DESC").ToString, "")) & HttpUtility.HtmlEncode("  (" + drSGMrecords("AGENTSCOUNT").ToString + ")"))
                sb.AppendLine("</div>")
                sb.AppendLine("<div class='TrDescription'>")
                sb.AppendLine(HttpUtility.HtmlEncode(If(IsDBNull(drSGMrecords("SGC_DESCINFO")) = False, drSGMrecords("SGC_DESCINFO").ToString, "")))
                sb.AppendLine("</div>")
                sb.AppendLine("</td>")
                sb.AppendLine("<td class='CrmTdBorder' style='width: 25%;'>")
                sb.AppendLine("<div class='crmtddiv CRMFontColor' >")
                ' Only the value "Y" shows Active; any other value shows Inactive.
                sb.AppendLine(If(drSGMrecords("SGC_STATUS") = "Y", "Active", "Inactive"))
                sb.AppendLine("</div>")
                sb.AppendLine("</td>")
                sb.AppendLine("<td class='CrmTdBorder' style='width: 5%;'>")
                ' The edit image carries the encoded SG_CODE in data-slno and the editbtn class; a
                ' null SG_CODE yields an empty attribute.
                sb.AppendLine(" " & "<img id='btnedit' " & " src='../Img/edit.png' alt='Edit img' Style='padding: 1px; margin-top: 1px;cursor:pointer;'" & " data-slno='" & HttpUtility.HtmlEncode(If(IsDBNull(drSGMrecords("SG_CODE")) = False, drSGMrecords("SG_CODE").ToString, "")) & "' " + " class='NewButton editbtn'>")
                sb.AppendLine("</td>")
                sb.AppendLine("<td class='CrmTdBorder' style='width: 5%;'>")
                sb.AppendLine("   ")
                sb.AppendLine("</td>")
                sb.AppendLine("</tr>")
            Next
            sb.AppendLine("</tbody>")
            sb.AppendLine("</table>")
            CRMGroupsDtls.InnerHtml = sb.ToString
        Else
            ' With no rows the container shows plain text and a client-side ShowError warning is
            ' registered through RunScript.
            CRMGroupsDtls.InnerHtml = "No Data Found"
            _genFn.RunScript(Me, "ShowError('Warning','No Data Found')", True)
        End If
    End Sub

    Protected Sub btnloadrpt_Click(sender As Object, e As EventArgs) Handles btnloadrpt.ServerClick
        ' Errors during the reload are logged with the method name and raw request URL and then
        ' swallowed, so the async postback still completes.
        Try
            FillGroupRepeater()
        Catch ex As Exception
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
End Class
