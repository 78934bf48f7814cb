Option Explicit On

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Public Class emr_patientfileattachment_aspx
    Inherits Global.EMR_PatientFileAttachment

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    '''<summary>
    '''ScriptManager2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''updateProgress1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''hidliId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''DivRightCloseButton control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''rptFileName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''divFileCategoryList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''UpdatePanel1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''divNewDoc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''btnRefresh control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''divprint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''divnRows control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''btnNewDoc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''btFolderload control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''divThumbNails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''DivContent1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''hidphyslno control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''hidDsSlno control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''hidFolderName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''FileUpload1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''hidfileName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''spfile control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''txtDocumentDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''cmbFolder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''txtFileDescription control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''lblAllowedTypes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''lblMaxFileSize control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''hdnMaxFileSize control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''btAdd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''btCancel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''divAttach control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''UpdatePanel2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    '''<summary>
    '''form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/EMR/PatientFileAttachment.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies(1) As String
            dependencies(0) = "~/EMR/PatientFileAttachment.aspx"
            dependencies(1) = "~/EMR/PatientFileAttachment.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlScriptManager2() As ScriptManager
        Dim ctrl As ScriptManager = New ScriptManager()
        Me.ScriptManager2 = ctrl
        ctrl.ID = "ScriptManager2"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control2(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"" style=""top: 45px"">" & vbCrLf & "                Working...Please Wait..." & vbCrLf & "            </div>" & vbCrLf & "        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlupdateProgress1() As UpdateProgress
        Dim ctrl As UpdateProgress = New UpdateProgress()
        Me.updateProgress1 = ctrl
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
        ctrl.ID = "updateProgress1"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidliId() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidliId = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidliId"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDivRightCloseButton() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivRightCloseButton = ctrl
        ctrl.ID = "DivRightCloseButton"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: absolute; top: 1px;" & vbCrLf & "        right: 1px; width: 16px; height: 20px; border-bottom-color: white; border-bottom-width: 1px;" & vbCrLf & "        background-color: rgb(211, 71, 27);")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <img src=""../Img/whiteclose.png"" id=""btnDialogClose"" style=""margin-left: -3px;"" title=""Close""" & vbCrLf & "            alt=""alt"" />" & vbCrLf & "    "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control4(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control7() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
        ctrl.SetStaticString(0, "<a>" & vbCrLf & "                                                ")
        ctrl.SetStaticString(2, vbCrLf & "                                                ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control7
        Return ctrl
    End Function

    Public Sub __DataBind__control7(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("Name"), System.Globalization.CultureInfo.CurrentCulture))
        target.SetDataBoundString(1, System.Convert.ToString(IIf(Container.DataItem("COUNT") = 0, "", "(" & Container.DataItem("COUNT") & ")"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control8() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidslno"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control8
        Return ctrl
    End Function

    Public Sub __DataBinding__control8(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("SlNo"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control6() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("li")
        ctrl.TemplateControl = Me
        ctrl.ID = "liName"
        Dim nameLiteral As DataBoundLiteralControl = Me.__BuildControl__control7()
        Dim slnoHidden As HtmlInputHidden
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(nameLiteral)
        slnoHidden = Me.__BuildControl__control8()
        parser.AddParsedSubObject(slnoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </a>"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control5(ByVal __ctrl As Control)
        Dim item As HtmlGenericControl
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        item = Me.__BuildControl__control6()
        parser.AddParsedSubObject(item)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control9(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlrptFileName() As Repeater
        Dim ctrl As Repeater = New Repeater()
        Me.rptFileName = ctrl
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control4))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control5))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control9))
        ctrl.ID = "rptFileName"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControldivFileCategoryList() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.divFileCategoryList = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divFileCategoryList"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
        Dim repeater As Repeater
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <h1 class=""TDisplay"">" & vbCrLf & "                                    Scanned files" & vbCrLf & "                                </h1>" & vbCrLf & "                                <ul>" & vbCrLf & "                                    "))
        repeater = Me.__BuildControlrptFileName()
        parser.AddParsedSubObject(repeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </ul>" & vbCrLf & "                            "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control3(ByVal __ctrl As Control)
        Dim categoryList As HtmlGenericControl
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        categoryList = Me.__BuildControldivFileCategoryList()
        parser.AddParsedSubObject(categoryList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control11() As AsyncPostBackTrigger
        Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        trigger.ControlID = "btnRefresh"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control12() As AsyncPostBackTrigger
        Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        trigger.ControlID = "cmbFolder"
        trigger.EventName = "SelectedIndexChanged"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control10(ByVal __ctrl As UpdatePanelTriggerCollection)
        Dim refreshTrigger As AsyncPostBackTrigger = Me.__BuildControl__control11()
        __ctrl.Add(refreshTrigger)
        Dim folderTrigger As AsyncPostBackTrigger = Me.__BuildControl__control12()
        __ctrl.Add(folderTrigger)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim ctrl As UpdatePanel = New UpdatePanel()
        Me.UpdatePanel1 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
        ctrl.ID = "UpdatePanel1"
        Me.__BuildControl__control10(ctrl.Triggers)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControldivNewDoc() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.divNewDoc = ctrl
        ctrl.ID = "divNewDoc"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "FileThumbView NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Attach New File")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 291, True))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnRefresh() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnRefresh = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnRefresh"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.Value = "Refresh"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 0px; width: 89px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Refresh Data")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControldivprint() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.divprint = ctrl
        ctrl.ID = "divprint"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;" & vbCrLf & "                                        color: black; width: 90px; display: inline;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <img src=""../Img/Print.png"" alt=""Print"" title=""Print Report"" style=""border: none;""" & vbCrLf & "                                            id=""imgPrint"" />Print Image" & vbCrLf & "                                    "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControldivnRows() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.divnRows = ctrl
        ctrl.ID = "divnRows"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "vertical-align: middle; top: 45px; right: 10px;" & vbCrLf & "                                    padding: 2px; color: black; position: fixed;")
        Dim printDiv As HtmlGenericControl
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(291, 366, True))
        printDiv = Me.__BuildControldivprint()
        parser.AddParsedSubObject(printDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnNewDoc() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnNewDoc = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnNewDoc"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtFolderload() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btFolderload = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btFolderload"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControldivThumbNails() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.divThumbNails = ctrl
        ctrl.ID = "divThumbNails"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDivContent1() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivContent1 = ctrl
        ctrl.ID = "DivContent1"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; margin-top: 3px; /*height: 90%;" & vbCrLf & "                                    */")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidphyslno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidphyslno = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hidphyslno"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidDsSlno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidDsSlno = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hidDsSlno"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidFolderName() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidFolderName = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFolderName"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlFileUpload1() As FileUpload
        Dim ctrl As FileUpload = New FileUpload()
        Me.FileUpload1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "FileUpload1"
        ctrl.Width = New Unit(70.0R, UnitType.Percentage)
        ctrl.CssClass = "Mandatory"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidfileName() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidfileName = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidfileName"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlspfile() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        Me.spfile = ctrl
        ctrl.ID = "spfile"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: Red")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxtDocumentDate() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        Me.txtDocumentDate = ctrl
        ctrl.ID = "txtDocumentDate"
        ctrl.Name = "txtDocumentDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlcmbFolder() As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        Me.cmbFolder = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cmbFolder"
        ctrl.AutoPostBack = True
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 82.5%;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxtFileDescription() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        Me.txtFileDescription = ctrl
        ctrl.ID = "txtFileDescription"
        ctrl.Name = "txtFileDescription"
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "1000")
        ctrl.Rows = 4
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "resize: none;")
        ctrl.Cols = 40
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControllblAllowedTypes() As Label
        Dim ctrl As Label = New Label()
        Me.lblAllowedTypes = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblAllowedTypes"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "color: black;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControllblMaxFileSize() As Label
        Dim ctrl As Label = New Label()
        Me.lblMaxFileSize = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblMaxFileSize"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "color: black;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhdnMaxFileSize() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnMaxFileSize = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnMaxFileSize"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtAdd() As Button
        Dim ctrl As Button = New Button()
        Me.btAdd = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.UseSubmitBehavior = False
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "top: 3px; margin-left: 10px;" & vbCrLf & "                                                                width: 100px;")
        ctrl.ID = "btAdd"
        ctrl.Text = "Save [Alt+S]"
        ctrl.AccessKey = "S"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtCancel() As Button
        Dim ctrl As Button = New Button()
        Me.btCancel = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.UseSubmitBehavior = False
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "top: 3px; margin-left: 10px;" & vbCrLf & "                                                                width: 100px; left: 0px; margin-bottom: 3px; margin-right: 3px;")
        ctrl.ID = "btCancel"
        ctrl.Text = "Cancel [Alt+C]"
        ctrl.AccessKey = "C"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControldivAttach() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.divAttach = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divAttach"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
        ctrl.Visible = False
        Dim upload As FileUpload
        Dim addButton, cancelButton As Button
        Dim fileNameHidden As HtmlInputHidden
        Dim fileSpan As HtmlGenericControl
        Dim documentDate As HtmlInputText
        Dim folderList As DropDownList
        Dim description As HtmlTextArea
        Dim allowedTypesLabel, maxFileSizeLabel As Label
        Dim maxFileSizeHidden As HtmlInputHidden
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(657, 1544, True))
        upload = Me.__BuildControlFileUpload1()
        parser.AddParsedSubObject(upload)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        fileNameHidden = Me.__BuildControlhidfileName()
        parser.AddParsedSubObject(fileNameHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            <br />" & vbCrLf & "                                                            "))
        fileSpan = Me.__BuildControlspfile()
        parser.AddParsedSubObject(fileSpan)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2201, 990, True))
        documentDate = Me.__BuildControltxtDocumentDate()
        parser.AddParsedSubObject(documentDate)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3191, 920, True))
        folderList = Me.__BuildControlcmbFolder()
        parser.AddParsedSubObject(folderList)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4111, 583, True))
        description = Me.__BuildControltxtFileDescription()
        parser.AddParsedSubObject(description)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4694, 304, True))
        allowedTypesLabel = Me.__BuildControllblAllowedTypes()
        parser.AddParsedSubObject(allowedTypesLabel)
        parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & "                                                            "))
        maxFileSizeLabel = Me.__BuildControllblMaxFileSize()
        parser.AddParsedSubObject(maxFileSizeLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td colspan=""2"" style=""text-align: right; vertical-align: bottom;"">" & vbCrLf & "                                                            "))
        maxFileSizeHidden = Me.__BuildControlhdnMaxFileSize()
        parser.AddParsedSubObject(maxFileSizeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        addButton = Me.__BuildControlbtAdd()
        parser.AddParsedSubObject(addButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        cancelButton = Me.__BuildControlbtCancel()
        parser.AddParsedSubObject(cancelButton)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4998, 276, True))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control13(ByVal __ctrl As Control)
        Dim physlnoHidden, dsSlnoHidden, folderNameHidden As HtmlInputHidden
        Dim attachDiv As HtmlGenericControl
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        physlnoHidden = Me.__BuildControlhidphyslno()
        parser.AddParsedSubObject(physlnoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        dsSlnoHidden = Me.__BuildControlhidDsSlno()
        parser.AddParsedSubObject(dsSlnoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        folderNameHidden = Me.__BuildControlhidFolderName()
        parser.AddParsedSubObject(folderNameHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        attachDiv = Me.__BuildControldivAttach()
        parser.AddParsedSubObject(attachDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control15() As AsyncPostBackTrigger
        Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        trigger.ControlID = "btFolderload"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control16() As AsyncPostBackTrigger
        Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        trigger.ControlID = "btnNewDoc"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control17() As PostBackTrigger
        Dim trigger As PostBackTrigger = New PostBackTrigger()
        trigger.ControlID = "btAdd"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control18() As AsyncPostBackTrigger
        Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        trigger.ControlID = "cmbFolder"
        trigger.EventName = "SelectedIndexChanged"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control14(ByVal __ctrl As UpdatePanelTriggerCollection)
        Dim folderLoadTrigger As AsyncPostBackTrigger = Me.__BuildControl__control15()
        __ctrl.Add(folderLoadTrigger)
        Dim newDocTrigger As AsyncPostBackTrigger = Me.__BuildControl__control16()
        __ctrl.Add(newDocTrigger)
        Dim addTrigger As PostBackTrigger = Me.__BuildControl__control17()
        __ctrl.Add(addTrigger)
        Dim folderTrigger As AsyncPostBackTrigger = Me.__BuildControl__control18()
        __ctrl.Add(folderTrigger)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlUpdatePanel2() As UpdatePanel
        Dim ctrl As UpdatePanel = New UpdatePanel()
        Me.UpdatePanel2 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control13))
        ctrl.ID = "UpdatePanel2"
        Me.__BuildControl__control14(ctrl.Triggers)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlform1() As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        Me.form1 = ctrl
        ctrl.ID = "form1"
        Dim scriptManager As ScriptManager
        Dim folderLoadButton As HtmlInputButton
        Dim thumbNailsDiv, contentDiv As HtmlGenericControl
        Dim attachPanel As UpdatePanel
        Dim progress As UpdateProgress
        Dim liIdHidden As HtmlInputHidden
        Dim closeButtonDiv As HtmlGenericControl
        Dim categoryPanel As UpdatePanel
        Dim newDocDiv As HtmlGenericControl
        Dim refreshButton As HtmlInputButton
        Dim rowsDiv As HtmlGenericControl
        Dim newDocButton As HtmlInputButton
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        scriptManager = Me.__BuildControlScriptManager2()
        parser.AddParsedSubObject(scriptManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        progress = Me.__BuildControlupdateProgress1()
        parser.AddParsedSubObject(progress)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        liIdHidden = Me.__BuildControlhidliId()
        parser.AddParsedSubObject(liIdHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        closeButtonDiv = Me.__BuildControlDivRightCloseButton()
        parser.AddParsedSubObject(closeButtonDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5274, 759, True))
        categoryPanel = Me.__BuildControlUpdatePanel1()
        parser.AddParsedSubObject(categoryPanel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6033, 852, True))
        newDocDiv = Me.__BuildControldivNewDoc()
        parser.AddParsedSubObject(newDocDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6885, 345, True))
        refreshButton = Me.__BuildControlbtnRefresh()
        parser.AddParsedSubObject(refreshButton)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7230, 712, True))
        rowsDiv = Me.__BuildControldivnRows()
        parser.AddParsedSubObject(rowsDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        newDocButton = Me.__BuildControlbtnNewDoc()
        parser.AddParsedSubObject(newDocButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        folderLoadButton = Me.__BuildControlbtFolderload()
        parser.AddParsedSubObject(folderLoadButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                "))
        thumbNailsDiv = Me.__BuildControldivThumbNails()
        parser.AddParsedSubObject(thumbNailsDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        contentDiv = Me.__BuildControlDivContent1()
        parser.AddParsedSubObject(contentDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        attachPanel = Me.__BuildControlUpdatePanel2()
        parser.AddParsedSubObject(attachPanel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7942, 3682, True))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As emr_patientfileattachment_aspx)
        Me.InitializeCulture()
        Dim form As HtmlForm = Me.__BuildControlform1()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(form)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 11624, 945, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Popup")))
        __w.Write("' == ""C"") {" & vbCrLf & "                $('#btnPrev').hide();" & vbCrLf & "                $('#btnSkip').hide();" & vbCrLf & "            }" & vbCrLf & "            if ('")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        __w.Write("' == ""DS"") {" & vbCrLf & "                $('.chkAllFilescls,.trFolder').hide();" & vbCrLf & "            }" & vbCrLf & "            if ('")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("imgAttach")))
        Me.WriteUTF8ResourceString(__w, 12569, 318, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        Me.WriteUTF8ResourceString(__w, 12887, 1076, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Page")))
        __w.Write("' == 'home') {" & vbCrLf & "                $('#btnPrev').hide();" & vbCrLf & "                $('#btnSkip').hide();" & vbCrLf & "            }" & vbCrLf & "            else {" & vbCrLf & "                $('#btnPrev').show();" & vbCrLf & "                $('#btnSkip').show();" & vbCrLf & "            }" & vbCrLf & vbCrLf & "            if ('")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("PR")))
        __w.Write("' == ""Y"") {" & vbCrLf & "                $('#btnRefresh').hide();" & vbCrLf & "            }" & vbCrLf & "            if ('")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("imgAttach")))
        Me.WriteUTF8ResourceString(__w, 13963, 6566, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        __w.Write("' == 'DS') {" & vbCrLf & "                        url = ""../EMR/PrintPreview.aspx?Page=DSPATIENTFILE&PT_NO="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("PT_NO")))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        __w.Write("' + '&dsslno=' + $('#hidDsSlno').val() + '&imgCode=' + sList + ""&nRows="" + nRows + ""&VisitNo="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
        __w.Write("' + ""&Popup=Y"";" & vbCrLf & "                    } else if ('")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("EntryFrom")))
        __w.Write("' == 'CA' || '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("PR")))
        __w.Write("' == 'Y') {" & vbCrLf & "                        url = ""../EMR/PrintPreview.aspx?Page=PATIENTFILE&PT_NO="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("PT_NO")))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        __w.Write("' + '&physlno=' + $(""#hidphyslno"").val() + '&imgCode=' + sList + ""&nRows="" + nRows + ""&VisitNo="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
        __w.Write("' + ""&Popup=Y"";" & vbCrLf & "                    }" & vbCrLf & "                    else {" & vbCrLf & "                        url = ""PrintPreview.aspx?Page=PATIENTFILE&PT_NO="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("PT_NO")))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        __w.Write("' + '&physlno=' + $(""#hidphyslno"").val() + '&imgCode=' + sList + ""&nRows="" + nRows + ""&VisitNo="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
        Me.WriteUTF8ResourceString(__w, 20529, 2708, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        Me.WriteUTF8ResourceString(__w, 23237, 2875, True)
        __w.Write(System.Web.HttpContext.Current.Session.SessionID)
        __w.Write("' + dt.getDay() + dt.getMonth() + dt.getYear() + dt.getHours() + dt.getMinutes() + dt.getSeconds() + Math.floor((Math.random() * 10000) + 1);" & vbCrLf & "                var sUrl = '")
        __w.Write(System.Web.HttpContext.Current.Request.Url.AbsoluteUri.Replace(System.Web.HttpContext.Current.Request.Url.PathAndQuery, "") & System.Web.HttpContext.Current.Request.ApplicationPath)
        Me.WriteUTF8ResourceString(__w, 26112, 2566, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("FromModule")))
        __w.Write("' == ""DT"" && '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        __w.Write("' == ""PrNotes"") {" & vbCrLf & "                    window.location.href = '../Dietary/PatientMenu.aspx?pt_no=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("pt_no")))
        __w.Write("' + ""&Ipno="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Ipno")))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        __w.Write("' + ""&AdmitDate="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("AdmitDate")))
        __w.Write("';" & vbCrLf & "                }" & vbCrLf & "                else if ('")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Cmodule")))
        __w.Write("' == ""NS"" && '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        __w.Write("' == ""PrNotes"") {" & vbCrLf & "                    window.location.href = '../NS/PatientMenu.aspx?pt_no=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("pt_no")))
        __w.Write("' + ""&IpNo="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("IpNo")))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        __w.Write("' + ""&AdmitDate="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("AdmitDate")))
        __w.Write("' + ""&Cmodule="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Cmodule")))
        Me.WriteUTF8ResourceString(__w, 28678, 4037, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        Me.WriteUTF8ResourceString(__w, 32715, 546, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Popup")))
        Me.WriteUTF8ResourceString(__w, 33261, 404, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("pt_no")))
        Me.WriteUTF8ResourceString(__w, 33665, 966, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("PT_NO")))
        __w.Write("' + '&physlno=' + phySlno + '&Type=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Type")))
        __w.Write("' + '&CallFrom=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        Me.WriteUTF8ResourceString(__w, 34631, 1544, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("permissionforhiding")))
        __w.Write("' == 'yes') {" & vbCrLf & "                    $('#divNewDoc').hide();" & vbCrLf & "                    $('#divFooterTools').hide();" & vbCrLf & "                    $('.dataTables_filter').hide();" & vbCrLf & "                }" & vbCrLf & "                if ('")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Type")))
        __w.Write("' == 'Report') {" & vbCrLf & "                    $('#divNewDoc').hide();" & vbCrLf & "                    $('#tblFileList_filter').addClass('ClsReport');" & vbCrLf & "                }" & vbCrLf & "                if ('")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        Me.WriteUTF8ResourceString(__w, 36175, 322, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("imgAttach")))
        Me.WriteUTF8ResourceString(__w, 36497, 320, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        Me.WriteUTF8ResourceString(__w, 36817, 4497, True)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -829191981
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
