' Builds the server control tree for the CRM groups page on top of the CRM_CRMGroups code-behind
' class, placing its content into the "head" and "ContentPlaceHolder1" regions of the CRMHome
' master page. FrameworkInitialize drives the build: it points the page at a shared string
' resource and calls __BuildControlTree, which registers template builders. Those builders later
' assemble the progress indicator, the UpdatePanel with its hidden buttons and result container,
' and the two async triggers. Shared fields cache the string resource and the file dependency
' list, so only the first constructed instance computes them. Each builder assigns its control to
' the matching inherited field, which is how FillGroupRepeater reaches CRMGroupsDtls.
Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class crm_crmgroups_aspx
        Inherits Global.CRM_CRMGroups

        ''' <summary>
        ''' Set once the first instance has filled the two shared caches below; later constructors
        ''' skip that work.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource, which CreateResourceBasedLiteralControl slices by
        ''' offset and length once FrameworkInitialize has set the pointer.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the files this page depends on, attached to every instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/CRM/CRMGroups.aspx"
            ' Only the first construction reads the resource and builds the dependency list; the
            ' results live in shared fields, so every later instance reuses them.
            If crm_crmgroups_aspx.__initialized = False Then
                crm_crmgroups_aspx.__stringResource = Me.ReadStringResource()
                ' Dim dependencies(7) allocates eight slots, indexes 0 to 7, one for each path
                ' assigned below; adding a file means raising this bound.
                Dim dependencies(7) As String
                dependencies(0) = "~/CRM/CRMGroups.aspx"
                dependencies(1) = "~/CRM/CRMHome.master"
                dependencies(2) = "~/CRM/CRMHome.master.vb"
                dependencies(3) = "~/UIComponents/Alerts.ascx"
                dependencies(4) = "~/UIComponents/Alerts.ascx.vb"
                dependencies(5) = "~/UIComponents/ToolBar.ascx"
                dependencies(6) = "~/UIComponents/ToolBar.ascx.vb"
                dependencies(7) = "~/CRM/CRMGroups.aspx.vb"
                crm_crmgroups_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                crm_crmgroups_aspx.__initialized = True
            End If
            ' ScriptTimeout is in seconds and is set on every construction, not only the first, so
            ' it applies to each request served by this page.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means handlers are not wired by method name; the code-behind attaches
        ''' Page_Load and btnloadrpt_Click through Handles clauses instead.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal __ctrl As Global.System.Web.UI.Control)
            Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Global.System.Web.UI.Control)
            Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                <div class=""divNormalMessage"">" & vbCrLf & "                    Processing.. Please Wait..." & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As Global.System.Web.UI.UpdateProgress
            Dim __ctrl As Global.System.Web.UI.UpdateProgress
            __ctrl = New Global.System.Web.UI.UpdateProgress()
            Me.divLoadMessage = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ProgressTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            __ctrl.ID = "divLoadMessage"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlinfodiv() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.infodiv = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "cssNoContent")
            __ctrl.ID = "infodiv"
            __ctrl.Visible = False
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "margin-top: 59px;")
            Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                    No Data Found !" & vbCrLf & "                "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlimbtnback() As Global.System.Web.UI.WebControls.ImageButton
            Dim __ctrl As Global.System.Web.UI.WebControls.ImageButton
            __ctrl = New Global.System.Web.UI.WebControls.ImageButton()
            Me.imbtnback = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "imbtnback"
            __ctrl.ImageUrl = "~/CRM/img/MoveBack.png"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", " width: 21%;")
            __ctrl.CssClass = "NewButton "
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCRMGroupsDtls() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.CRMGroupsDtls = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "CRMGroupsDtls"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "height: 465px; overflow: auto;")
            Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                    "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnSlno() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hdnSlno = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnSlno"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnEditDisp() As Global.System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnEditDisp = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnEditDisp"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnloadrpt() As Global.System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnloadrpt = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnloadrpt"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As Global.System.Web.UI.Control)
            Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                "))
            Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlinfodiv()
            __parser.AddParsedSubObject(__ctrl1)
            ' Markup between infodiv and the back button comes from the shared string resource,
            ' characters 0 to 544; the next resource literal starts at 545, so the two slices are
            ' contiguous.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 545, True))
            Dim __ctrl2 As Global.System.Web.UI.WebControls.ImageButton = Me.__BuildControlimbtnback()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(545, 381, True))
            Dim __ctrl3 As Global.System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlCRMGroupsDtls()
            __parser.AddParsedSubObject(__ctrl3)
            ' The hidden input and buttons added after this literal sit in the same panel as the
            ' result container, so partial postbacks re-render them together.
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & "                    "))
            Dim __ctrl4 As Global.System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlhdnSlno()
            __parser.AddParsedSubObject(__ctrl4)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                    "))
            Dim __ctrl5 As Global.System.Web.UI.HtmlControls.HtmlInputButton = Me.__BuildControlbtnEditDisp()
            __parser.AddParsedSubObject(__ctrl5)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Dim __ctrl6 As Global.System.Web.UI.HtmlControls.HtmlInputButton = Me.__BuildControlbtnloadrpt()
            __parser.AddParsedSubObject(__ctrl6)
            ' Closes the Clear div and one more div whose opening tag is not among the plain
            ' literals of this method, so edits to the surrounding markup must keep the pair
            ' balanced.
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                    <div class=""Clear"">" & vbCrLf & "                    </div>" & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As Global.System.Web.UI.AsyncPostBackTrigger
            Dim __ctrl As Global.System.Web.UI.AsyncPostBackTrigger
            __ctrl = New Global.System.Web.UI.AsyncPostBackTrigger()
            __ctrl.ControlID = "btnEditDisp"
            __ctrl.EventName = "ServerClick"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As Global.System.Web.UI.AsyncPostBackTrigger
            Dim __ctrl As Global.System.Web.UI.AsyncPostBackTrigger
            __ctrl = New Global.System.Web.UI.AsyncPostBackTrigger()
            __ctrl.ControlID = "btnloadrpt"
            __ctrl.EventName = "ServerClick"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As Global.System.Web.UI.UpdatePanelTriggerCollection)
            Dim __ctrl1 As Global.System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control5()
            __ctrl.Add(__ctrl1)
            Dim __ctrl2 As Global.System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control6()
            __ctrl.Add(__ctrl2)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As Global.System.Web.UI.UpdatePanel
            Dim __ctrl As Global.System.Web.UI.UpdatePanel
            __ctrl = New Global.System.Web.UI.UpdatePanel()
            Me.UpdatePanel1 = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ContentTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            __ctrl.ID = "UpdatePanel1"
            ' Passes the panel's own Triggers collection so __BuildControl__control4 adds to it
            ' directly.
            Me.__BuildControl__control4(__ctrl.Triggers)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal __ctrl As Global.System.Web.UI.Control)
            Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            ' Offset 926 equals 545 plus 381, the end of the two slices used in the panel content,
            ' so the three resource literals read consecutive parts of the string.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(926, 3214, True))
            Dim __ctrl1 As Global.System.Web.UI.UpdateProgress = Me.__BuildControldivLoadMessage()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "        " & vbCrLf & "        "))
            Dim __ctrl2 As Global.System.Web.UI.UpdatePanel = Me.__BuildControlUpdatePanel1()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    </div>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As crm_crmgroups_aspx)
            __ctrl.MasterPageFile = "~/CRM/CRMHome.master"
            ' InitializeCulture runs here, inside FrameworkInitialize, before any control is
            ' created.
            Me.InitializeCulture()
            Me.AddContentTemplate("head", New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent1)))
            Me.AddContentTemplate("ContentPlaceHolder1", New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent2)))
            Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf))
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(crm_crmgroups_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(crm_crmgroups_aspx.__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed constant, so every instance of this page type reports the same
            ' value.
            Return -746384114
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
