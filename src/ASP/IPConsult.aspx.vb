' Builds the server control tree and the HTML output for a page that shows an admitted patient's
' details: photo, flags, identity and bed labels, remarks, an expected discharge date field and
' several buttons. The first instance loads shared static state (the page's string resource and
' its file-dependency list), and FrameworkInitialize then points the page at that resource and
' builds the tree. Each builder method creates one control, stores it in the matching field of the
' base class EMR_IPConsult so that class can read and change it, and returns it so its parent
' builder can append it, between literal markup, in document order. Most of the patient area lives
' inside an UpdatePanel content template. The final HTML comes from a render delegate that writes
' resource markup, JavaScript-encoded request values and then the form.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Subclasses the code-behind class, so every field assigned below (ScriptManager1, lblPatientId
''' and the rest) must be declared there. IRequiresSessionState is a marker interface that gives the
''' request read-write session access.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class emr_ipconsult_aspx
    Inherits Global.EMR_IPConsult
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared, so one copy serves every instance and request of this page type; it guards the
    ''' one-time setup in the constructor, and every instance after the first reuses what that setup
    ''' stored.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' The page's string resource. Each CreateResourceBasedLiteralControl and
    ''' WriteUTF8ResourceString call below takes an offset and a length into it, and
    ''' FrameworkInitialize must set the pointer to it before any of those calls run.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' The dependency list in the wrapped form that AddWrappedFileDependencies accepts; it is
    ''' filled once from the two paths below and then added to every instance in
    ''' FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        ' This path is the base for resolving relative URLs. With ~/EMR/IPConsult.aspx, a src of
        ' ../Img/vip.png resolves to ~/Img/vip.png, so moving the page to another folder changes
        ' where every ../ image path points.
        Me.AppRelativeVirtualPath = "~/EMR/IPConsult.aspx"
        ' The first-time work runs only while __initialized is False. Later constructions skip it
        ' and reuse the shared resource and dependency objects.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' In VB the number in the array declaration is the upper bound, so dependencies(1) has
            ' two slots, indices 0 and 1: one for the markup file and one for its code file.
            Dim dependencies(1) As String
            dependencies(0) = "~/EMR/IPConsult.aspx"
            dependencies(1) = "~/EMR/IPConsult.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is measured in seconds, so 30000000 allows about 347 days (30000000 /
        ' 86400 ≈ 347.2). The setting sits outside the one-time block, so every instance applies
        ' it, and ASP.NET enforces the timeout only when debug compilation is off.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic wiring of handlers by naming convention, such as
    ''' Page_Load. Any page event handler has to be attached explicitly, for example with a Handles
    ''' clause.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As ScriptManager
        ' The form builder adds this ScriptManager as its first child, ahead of the UpdateProgress
        ' and UpdatePanel, which need a ScriptManager on the page when they initialize.
        Dim ctrl As ScriptManager = New ScriptManager()
        Me.ScriptManager1 = ctrl
        ctrl.ID = "ScriptManager1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlmenuContainer() As HtmlGenericControl
        ' Renders as a section element with class ac-container. Its only content is a whitespace
        ' literal, so any menu entries must be added at run time through the menuContainer field.
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("section")
        Me.menuContainer = ctrl
        ' SetAttribute through IAttributeAccessor writes straight into the control's attribute
        ' collection, and the value is rendered as written. The same pattern sets class, style,
        ' title and placeholder on the controls below.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ac-container")
        ctrl.ID = "menuContainer"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnDSUser() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnDSUser = ctrl
        ' type=button makes a click run only client behaviour rather than submit the form.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnDSUser"
        ' display:none still sends the element to the browser, so script can find it by id. That
        ' differs from Visible = False, used on other controls here, which stops the server from
        ' rendering the element at all.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblVisitDate() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblVisitDate = ctrl
        ctrl.ID = "lblVisitDate"
        Dim parser As IParserAccessor = ctrl
        ' The whitespace literal is the label's only content. Code that sets InnerText or
        ' InnerHtml on lblVisitDate replaces it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                        Working...Please Wait..." & vbCrLf & "                    </div>" & vbCrLf & "                "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlupdateProgress1() As UpdateProgress
        ' AssociatedUpdatePanelID is not set, so the progress block is shown during an
        ' asynchronous postback from any UpdatePanel on the page, not just UpdPanelAllergy.
        Dim ctrl As UpdateProgress = New UpdateProgress()
        Me.updateProgress1 = ctrl
        ' Wraps __BuildControl__control2 as the template. The markup is built when the
        ' UpdateProgress instantiates its template, not here.
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
        ctrl.ID = "updateProgress1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlimgPhoto() As HtmlImage
        Dim ctrl As HtmlImage = New HtmlImage()
        Me.imgPhoto = ctrl
        ' Ties URL resolution for this image to this page, so the relative src below resolves
        ' against ~/EMR/.
        ctrl.TemplateControl = Me
        ' Default picture shown until other code replaces Src. ../Img/nophoto.png resolves to
        ' ~/Img/nophoto.png.
        ctrl.Src = "../Img/nophoto.png"
        ctrl.ID = "imgPhoto"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 4px; border-color: rgb(168, 168, 168); width: 43%;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnContagious() As HtmlImage
        Dim ctrl As HtmlImage = New HtmlImage()
        Me.btnContagious = ctrl
        ctrl.TemplateControl = Me
        ctrl.Src = "../img/Diseases.png"
        ' The title starts empty, so no tooltip appears unless code fills it.
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "")
        ' The class list carries Contagious in addition to the classes it shares with
        ' btnVulnerble.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Vulnerable Contagious InfectionFlag")
        ' Hidden on the server, so nothing is rendered until code sets Visible = True. The style
        ' and id set after this line still apply once it becomes visible.
        ctrl.Visible = False
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "cursor:pointer;")
        ctrl.ID = "btnContagious"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnVulnerble() As HtmlImage
        Dim ctrl As HtmlImage = New HtmlImage()
        Me.btnVulnerble = ctrl
        ctrl.TemplateControl = Me
        ctrl.Src = "../img/Diseases.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "")
        ' Uses the same image as btnContagious. It differs only by lacking the Contagious class
        ' and the pointer-cursor style, and it also starts not rendered.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Vulnerable  InfectionFlag")
        ctrl.Visible = False
        ctrl.ID = "btnVulnerble"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlimgVIP() As HtmlImage
        Dim ctrl As HtmlImage = New HtmlImage()
        Me.imgVIP = ctrl
        ctrl.TemplateControl = Me
        ctrl.Src = "../Img/vip.png"
        ' The VIP and VVIP badges both start with Visible = False, so by default neither is sent.
        ' Each must be turned on separately.
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "VIP Patient")
        ctrl.Visible = False
        ctrl.ID = "imgVIP"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding-top: 5px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlimgVVIP() As HtmlImage
        Dim ctrl As HtmlImage = New HtmlImage()
        Me.imgVVIP = ctrl
        ctrl.TemplateControl = Me
        ctrl.Src = "../Img/vvip.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "VVIP Patient")
        ctrl.Visible = False
        ctrl.ID = "imgVVIP"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding-top: 5px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblPatientId() As HtmlGenericControl
        ' An HtmlGenericControl renders whatever tag name it is given, so this "lbl" field is a
        ' div, not a label element. The same holds for the other div-based fields below.
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.lblPatientId = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "BlueRTCurveBox")
        ctrl.ID = "lblPatientId"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblPatientName() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.lblPatientName = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "RedRBCurveBox")
        ctrl.ID = "lblPatientName"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblInsurSchemeName() As HtmlGenericControl
        ' Nested inside lblInsuranceSchemeStat. It is built by that builder rather than by the
        ' template builder, so its field is set only when the enclosing status box is built.
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblInsurSchemeName = ctrl
        ctrl.ID = "lblInsurSchemeName"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlimgInsStat() As HtmlImage
        Dim ctrl As HtmlImage = New HtmlImage()
        Me.imgInsStat = ctrl
        ' Neither imgInsStat nor imgSchStat is hidden here, so both icons render inside the status
        ' box unless code changes their Visible property.
        ctrl.Src = "../Img/umbrella.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Insured")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: relative; margin-top: 3px; float: right;")
        ctrl.ID = "imgInsStat"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlimgSchStat() As HtmlImage
        Dim ctrl As HtmlImage = New HtmlImage()
        Me.imgSchStat = ctrl
        ctrl.Src = "../Img/Scheme.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Scheme")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: relative; margin-top: 3px; float: right;")
        ctrl.ID = "imgSchStat"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblInsuranceSchemeStat() As HtmlGenericControl
        ' Composite status box. Its content, in order, is the scheme name label, the Insured icon
        ' and the Scheme icon, each separated by whitespace literals.
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.lblInsuranceSchemeStat = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "RedRBCurveBox")
        ctrl.ID = "lblInsuranceSchemeStat"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "background-color: rgb(21, 129, 58);")
        Dim schemeNameLabel As HtmlGenericControl
        Dim insuredImage, schemeImage As HtmlImage
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        ' Each child builder also assigns its base-class field, so lblInsurSchemeName, imgInsStat
        ' and imgSchStat become non-null only when this method runs.
        schemeNameLabel = Me.__BuildControllblInsurSchemeName()
        parser.AddParsedSubObject(schemeNameLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        insuredImage = Me.__BuildControlimgInsStat()
        parser.AddParsedSubObject(insuredImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        schemeImage = Me.__BuildControlimgSchStat()
        parser.AddParsedSubObject(schemeImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblBedNumber() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.lblBedNumber = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "RedRBCurveBox")
        ctrl.ID = "lblBedNumber"
        ' The inline style overrides the background colour that the RedRBCurveBox class may set,
        ' which makes the bed box look different from lblPatientName although both use the same
        ' class.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "background-color: rgb(124, 116, 116);")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblPatientAge() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.lblPatientAge = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "PSub")
        ctrl.ID = "lblPatientAge"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right; font-weight: bold; font-size: 14px; color: black; line-height: 21px; border-bottom: 1px solid gray; margin-bottom: 5px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblPatientDob() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.lblPatientDob = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "PSub")
        ctrl.ID = "lblPatientDob"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblPatientContact() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.lblPatientContact = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "PSub")
        ctrl.ID = "lblPatientContact"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblpatientInsurance() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.lblpatientInsurance = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "PSub")
        ctrl.ID = "lblpatientInsurance"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblDonor() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.lblDonor = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "blueOvalBox")
        ctrl.ID = "lblDonor"
        ' The Donor badge inside the panel starts not rendered. lblTitleDonor in the top bar is a
        ' separate control with the same text and also starts hidden, so code showing donor status
        ' has to switch both.
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            Donor" & vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblPatientAddress() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.lblPatientAddress = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "PSub")
        ctrl.ID = "lblPatientAddress"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblDistrict() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.lblDistrict = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "PSub")
        ctrl.ID = "lblDistrict"
        ' Unlike its siblings, this div gets no child literal, so it renders as an empty div until
        ' its content is set.
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblPatientOccupation() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.lblPatientOccupation = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "PSub")
        ctrl.ID = "lblPatientOccupation"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "background-color: rgba(57, 153, 19, 0.16); color: rgb(27, 25, 27); font-weight: bold; padding: 5px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLblDocName() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.LblDocName = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "PSub")
        ctrl.ID = "LblDocName"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtRemarks() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        Me.txtRemarks = ctrl
        ' The placeholder is shown by the browser only while the box is empty; it is never part of
        ' the posted value.
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Enter Remarks")
        ctrl.ID = "txtRemarks"
        ' maxlength is a plain HTML attribute here, checked by the browser only. Nothing in this
        ' builder limits the length of the value posted back.
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "2000")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "max-height: 300px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSaveRemarks() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnSaveRemarks = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnSaveRemarks"
        ctrl.Value = "Save"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ' Starts hidden with display:none, so it is present in the page but invisible until script
        ' shows it.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDivRemarks() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivRemarks = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivRemarks"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%")
        Dim remarksText As HtmlTextArea
        Dim saveRemarksButton As HtmlInputButton
        Dim parser As IParserAccessor = ctrl
        ' The comment icon is plain markup inside a literal, not a server control, so no field
        ' refers to it and server code cannot change it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <img src=""../img/DocComments.png"" style=""position: fixed; margin-top: 15px; margin-left: 3px;"" />" & vbCrLf & "                            "))
        remarksText = Me.__BuildControltxtRemarks()
        parser.AddParsedSubObject(remarksText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        saveRemarksButton = Me.__BuildControlbtnSaveRemarks()
        parser.AddParsedSubObject(saveRemarksButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnServerDate() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnServerDate = ctrl
        ' The value starts empty and is posted back with the form. Whatever code fills it on the
        ' server or client decides what the field holds.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnServerDate"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtAprxDisDate() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        Me.txtAprxDisDate = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtAprxDisDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "[dd/mm/yyyy]")
        ' The length matches the placeholder format: dd/mm/yyyy is 2+1+2+1+4 = 10 characters. Only
        ' the length is limited here; nothing in this builder checks the date format.
        ctrl.MaxLength = 10
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90px; text-align: center; height: 20px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSaveApprDisDate() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnSaveApprDisDate = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnSaveApprDisDate"
        ctrl.Value = "Save"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblmsg() As Label
        Dim ctrl As Label = New Label()
        Me.lblmsg = ctrl
        ' The theme skin is applied before ID and Visible are set, so properties set afterward
        ' override anything the skin sets.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblmsg"
        ' The message label starts not rendered; code that reports a result has to set Visible =
        ' True as well as the text.
        ctrl.Visible = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDivApprDisDate() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivApprDisDate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivApprDisDate"
        ' A fixed height of 52px holds the hidden field, the date box, the save button and the
        ' message label on one band; more content may overflow it.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; height: 52px; margin-top: 3px; background-color: rgb(176, 185, 85);")
        Dim serverDateHidden As HtmlInputHidden
        Dim dischargeDateText As HtmlInputText
        Dim saveDateButton As HtmlInputButton
        Dim messageLabel As Label
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        serverDateHidden = Me.__BuildControlhdnServerDate()
        parser.AddParsedSubObject(serverDateHidden)
        ' Markup from the string resource at offset 0, length 357. This is the first slice, and
        ' each later slice begins where the one before it ended.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 357, True))
        dischargeDateText = Me.__BuildControltxtAprxDisDate()
        parser.AddParsedSubObject(dischargeDateText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        saveDateButton = Me.__BuildControlbtnSaveApprDisDate()
        parser.AddParsedSubObject(saveDateButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        messageLabel = Me.__BuildControllblmsg()
        parser.AddParsedSubObject(messageLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnRefreshAllergy() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnRefreshAllergy = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnRefreshAllergy"
        ctrl.Value = "refresh"
        ' The three refresh buttons are rendered but hidden with display:none. They carry the
        ' value "refresh" and are never shown by anything in this class.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnRefreshPatientInfo() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnRefreshPatientInfo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnRefreshPatientInfo"
        ctrl.Value = "refresh"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnRefreshClinicalProblem() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnRefreshClinicalProblem = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnRefreshClinicalProblem"
        ctrl.Value = "refresh"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnPatRecord() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.BtnPatRecord = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.ID = "BtnPatRecord"
        ctrl.Value = "Medical Record"
        ' Visible by default, unlike the hidden refresh buttons. type=button means clicking it
        ' does not submit the form by itself.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 6px; top: 15px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnDonor() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnDonor = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.ID = "btnDonor"
        ctrl.Value = "Mark as donor"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 6px; top: 15px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnPatPostion() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnPatPostion = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.ID = "btnPatPostion"
        ctrl.Value = "Patient Postion Tracker"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 6px; top: 1px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDivAlergy() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivAlergy = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivAlergy"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Alergy LGShadow LGBorder")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDivReferrence() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivReferrence = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivReferrence"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Reference LGShadow LGBorder")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivCPhead() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.divCPhead = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "PSub")
        ctrl.ID = "divCPhead"
        ' The Clinical Problem heading starts not rendered, while divClinicalProblem below it
        ' always renders. Showing the heading needs its Visible set separately.
        ctrl.Visible = False
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 5px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <b><u>Clinical Problem</u></b>" & vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivClinicalProblem() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.divClinicalProblem = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "PSub")
        ctrl.ID = "divClinicalProblem"
        ' The text is kept on one line and cut with an ellipsis at 88% width; the title suggests a
        ' click expands it, and any such expansion is not wired here.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "overflow: hidden; text-overflow: ellipsis; white-space: nowrap; width: 88%; margin-top: 2%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click here to Expand")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control3(ByVal __ctrl As Control)
        Dim photoImage As HtmlImage
        Dim patientAgeDiv, patientDobDiv, patientContactDiv, patientInsuranceDiv, donorDiv, patientAddressDiv, districtDiv, occupationDiv, docNameDiv, remarksDiv As HtmlGenericControl
        Dim contagiousImage As HtmlImage
        Dim dischargeDateDiv As HtmlGenericControl
        Dim refreshAllergyButton, refreshPatientInfoButton, refreshClinicalProblemButton, patRecordButton, donorButton, patPositionButton As HtmlInputButton
        Dim alergyDiv, referenceDiv, cpHeadDiv As HtmlGenericControl
        Dim vulnerableImage As HtmlImage
        Dim clinicalProblemDiv As HtmlGenericControl
        Dim vipImage, vvipImage As HtmlImage
        Dim patientIdDiv, patientNameDiv, insuranceSchemeDiv, bedNumberDiv As HtmlGenericControl
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        photoImage = Me.__BuildControlimgPhoto()
        parser.AddParsedSubObject(photoImage)
        ' Resource slice at offset 357 and length 594, which starts right where the first slice
        ' ended (0 + 357 = 357).
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(357, 594, True))
        contagiousImage = Me.__BuildControlbtnContagious()
        parser.AddParsedSubObject(contagiousImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        vulnerableImage = Me.__BuildControlbtnVulnerble()
        parser.AddParsedSubObject(vulnerableImage)
        ' Opens a plain div that wraps the VIP and VVIP badges; the literal after imgVVIP closes
        ' it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                             <div>" & vbCrLf & "                                "))
        vipImage = Me.__BuildControlimgVIP()
        parser.AddParsedSubObject(vipImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        vvipImage = Me.__BuildControlimgVVIP()
        parser.AddParsedSubObject(vvipImage)
        ' The HTML comments inside this literal are sent to the browser as they are; they are not
        ' server-side comments.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf & "                        </div>" & vbCrLf & "                        " & vbCrLf & "                        <!--Patient #<br>-->" & vbCrLf & "                        " & vbCrLf & "                       " & vbCrLf & "                        "))
        patientIdDiv = Me.__BuildControllblPatientId()
        parser.AddParsedSubObject(patientIdDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <!-- Name <br>-->" & vbCrLf & "                        "))
        patientNameDiv = Me.__BuildControllblPatientName()
        parser.AddParsedSubObject(patientNameDiv)
        ' DivPatDisesListIP is plain markup inside a literal, hidden with display:none. It has no
        ' server field, so only client script can fill or show it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div id=""DivPatDisesListIP"" class=""LGShadow LGBorder"" style=""right: 3%;width: 43%;top: 16%; display: none;"">" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
        insuranceSchemeDiv = Me.__BuildControllblInsuranceSchemeStat()
        parser.AddParsedSubObject(insuranceSchemeDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        bedNumberDiv = Me.__BuildControllblBedNumber()
        parser.AddParsedSubObject(bedNumberDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <!--Gender/ Age <br>-->" & vbCrLf & "                        "))
        patientAgeDiv = Me.__BuildControllblPatientAge()
        parser.AddParsedSubObject(patientAgeDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <!--DOB<br>-->" & vbCrLf & "                        "))
        patientDobDiv = Me.__BuildControllblPatientDob()
        parser.AddParsedSubObject(patientDobDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        patientContactDiv = Me.__BuildControllblPatientContact()
        parser.AddParsedSubObject(patientContactDiv)
        parser.AddParsedSubObject(New LiteralControl("                        " & vbCrLf & "                        "))
        patientInsuranceDiv = Me.__BuildControllblpatientInsurance()
        parser.AddParsedSubObject(patientInsuranceDiv)
        ' lblpatientInsuranceInfo looks like the other detail fields but is plain HTML in a
        ' literal, so no server-side field refers to it and code-behind cannot set its content.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""PSub"" id=""lblpatientInsuranceInfo"">" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
        donorDiv = Me.__BuildControllblDonor()
        parser.AddParsedSubObject(donorDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        patientAddressDiv = Me.__BuildControllblPatientAddress()
        parser.AddParsedSubObject(patientAddressDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        districtDiv = Me.__BuildControllblDistrict()
        parser.AddParsedSubObject(districtDiv)
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                        "))
        occupationDiv = Me.__BuildControllblPatientOccupation()
        parser.AddParsedSubObject(occupationDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        docNameDiv = Me.__BuildControlLblDocName()
        parser.AddParsedSubObject(docNameDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        remarksDiv = Me.__BuildControlDivRemarks()
        parser.AddParsedSubObject(remarksDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        dischargeDateDiv = Me.__BuildControlDivApprDisDate()
        parser.AddParsedSubObject(dischargeDateDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        refreshAllergyButton = Me.__BuildControlbtnRefreshAllergy()
        parser.AddParsedSubObject(refreshAllergyButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        refreshPatientInfoButton = Me.__BuildControlbtnRefreshPatientInfo()
        parser.AddParsedSubObject(refreshPatientInfoButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        refreshClinicalProblemButton = Me.__BuildControlbtnRefreshClinicalProblem()
        parser.AddParsedSubObject(refreshClinicalProblemButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div>" & vbCrLf & "                            "))
        patRecordButton = Me.__BuildControlBtnPatRecord()
        parser.AddParsedSubObject(patRecordButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        donorButton = Me.__BuildControlbtnDonor()
        parser.AddParsedSubObject(donorButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <br />" & vbCrLf & "                        <div>" & vbCrLf & "                            "))
        patPositionButton = Me.__BuildControlbtnPatPostion()
        parser.AddParsedSubObject(patPositionButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        "))
        alergyDiv = Me.__BuildControlDivAlergy()
        parser.AddParsedSubObject(alergyDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        referenceDiv = Me.__BuildControlDivReferrence()
        parser.AddParsedSubObject(referenceDiv)
        ' Resource slice at offset 951 and length 277, following the previous slice in this
        ' template: 357 + 594 = 951.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(951, 277, True))
        cpHeadDiv = Me.__BuildControldivCPhead()
        parser.AddParsedSubObject(cpHeadDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        clinicalProblemDiv = Me.__BuildControldivClinicalProblem()
        parser.AddParsedSubObject(clinicalProblemDiv)
        ' The iframe is plain markup with no src and display:none, so it loads nothing until
        ' client script sets it up.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <iframe id=""divReferenceRequest"" class=""LGBorder LGShadow"" style=""display: none;width:100%;""></iframe>" & vbCrLf & "                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdPanelAllergy() As UpdatePanel
        Dim ctrl As UpdatePanel = New UpdatePanel()
        Me.UpdPanelAllergy = ctrl
        ' The whole patient area is built by __BuildControl__control3 when the panel instantiates
        ' its template, so everything in it can be refreshed by an asynchronous postback through
        ' this panel.
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control3))
        ctrl.ID = "UpdPanelAllergy"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblTitleDonor() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblTitleDonor = ctrl
        ctrl.ID = "lblTitleDonor"
        ' Top-bar counterpart of lblDonor; it starts not rendered.
        ctrl.Visible = False
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "blueOvalBox")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 3px;width: 44px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                Donor" & vbCrLf & "            "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblid() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblid = ctrl
        ctrl.ID = "lblid"
        ' Renders as an empty label until its content is set. The inline font size overrides the
        ' size that BlueRoundBox may set.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "BlueRoundBox")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 17px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblname() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblname = ctrl
        ctrl.ID = "lblname"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "RedRoundBox")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblBedNo() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblBedNo = ctrl
        ctrl.ID = "lblBedNo"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbldob() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lbldob = ctrl
        ctrl.ID = "lbldob"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblAge() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblAge = ctrl
        ctrl.ID = "lblAge"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLblDoc() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.LblDoc = ctrl
        ctrl.ID = "LblDoc"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnDocCode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnDocCode = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' Explicitly starts empty, so the posted value stays empty unless server code or client
        ' script fills it.
        ctrl.Value = ""
        ctrl.ID = "hdnDocCode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlIpConsult() As HtmlForm
        ' The single server form holding every server control on the page. __BuildControlTree adds
        ' it as the page's only parsed child, which is why the render method can reach it as
        ' Controls(0).
        Dim ctrl As HtmlForm = New HtmlForm()
        Me.IpConsult = ctrl
        ctrl.ID = "IpConsult"
        Dim scriptManagerControl As ScriptManager
        Dim bedNoLabel, dobLabel, ageLabel, docLabel As HtmlGenericControl
        Dim docCodeHidden As HtmlInputHidden
        Dim menuSection As HtmlGenericControl
        Dim dsUserButton As HtmlInputButton
        Dim visitDateLabel As HtmlGenericControl
        Dim progress As UpdateProgress
        Dim patientPanel As UpdatePanel
        Dim titleDonorLabel, idLabel, nameLabel As HtmlGenericControl
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        ' The ScriptManager must be in the tree before the UpdateProgress and UpdatePanel added
        ' later in this method.
        scriptManagerControl = Me.__BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManagerControl)
        ' Resource slice 1228 to 1622: 951 + 277 = 1228 continues the same running offset used
        ' inside the template, and 1228 + 394 = 1622 is where the next slice starts.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1228, 394, True))
        menuSection = Me.__BuildControlmenuContainer()
        parser.AddParsedSubObject(menuSection)
        ' Slice at 1622 and length 718, ending at 2340, the offset of the next slice.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1622, 718, True))
        dsUserButton = Me.__BuildControlbtnDSUser()
        parser.AddParsedSubObject(dsUserButton)
        ' Opens divColumnRight and divAdmitInfo as plain markup. lblVDCaption holds the fixed
        ' caption "Admit Date", and the server label lblVisitDate that follows holds the value.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <div id='divColumnRight'>" & vbCrLf & "         <div id=""divAdmitInfo"" title=""Admit Date"">" & vbCrLf & "            <label id=""lblVDCaption"">" & vbCrLf & "                Admit Date</label>" & vbCrLf & "            "))
        visitDateLabel = Me.__BuildControllblVisitDate()
        parser.AddParsedSubObject(visitDateLabel)
        ' Slice at 2340 and length 805, ending at 3145, where the render method's first resource
        ' write starts.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2340, 805, True))
        ' The progress indicator comes before the panel in the form, so its markup appears above
        ' the patient area.
        progress = Me.__BuildControlupdateProgress1()
        parser.AddParsedSubObject(progress)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div id=""DivPatientInfo"" style=""margin-top: 32px;"">" & vbCrLf & "                "))
        ' Despite the name, this panel holds the whole patient information area built by
        ' __BuildControl__control3, not only allergy content.
        patientPanel = Me.__BuildControlUpdPanelAllergy()
        parser.AddParsedSubObject(patientPanel)
        ' Closes the column markup and opens divPantientInfoTop, an absolutely positioned bar (top
        ' 10px, right 150px, z-index 30) that holds the compact id, name, bed, date of birth, age
        ' and doctor labels.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "        </div>" & vbCrLf & "    </div>" & vbCrLf & "        <div id=""divPantientInfoTop"" style=""position: absolute; top: 10px; right:150px; z-index: 30; font-size: 14px; display: block;"">" & vbCrLf & vbCrLf & "            "))
        titleDonorLabel = Me.__BuildControllblTitleDonor()
        parser.AddParsedSubObject(titleDonorLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        idLabel = Me.__BuildControllblid()
        parser.AddParsedSubObject(idLabel)
        ' The &nbsp; entities in these literals are the only spacing between the top-bar labels.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf & "        "))
        nameLabel = Me.__BuildControllblname()
        parser.AddParsedSubObject(nameLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf & "        "))
        bedNoLabel = Me.__BuildControllblBedNo()
        parser.AddParsedSubObject(bedNoLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf & "        "))
        dobLabel = Me.__BuildControllbldob()
        parser.AddParsedSubObject(dobLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf & "        "))
        ageLabel = Me.__BuildControllblAge()
        parser.AddParsedSubObject(ageLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        docLabel = Me.__BuildControlLblDoc()
        parser.AddParsedSubObject(docLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;" & vbCrLf & "            " & vbCrLf & "        "))
        docCodeHidden = Me.__BuildControlhdnDocCode()
        parser.AddParsedSubObject(docCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "   " & vbCrLf & "        " & vbCrLf & "    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As emr_ipconsult_aspx)
        ' Culture is set up before any control is created, so the builders run under the request's
        ' culture.
        Me.InitializeCulture()
        Dim pageForm As HtmlForm = Me.__BuildControlIpConsult()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(pageForm)
        ' With a render delegate set, the page's output comes from __Render__control1 instead of
        ' the default child rendering, and the form is rendered only where that method calls
        ' RenderControl.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
    End Sub

    ''' <summary>
    ''' Writes the page in fixed order: resource markup and script, request values joined into
    ''' script string literals, more resource markup, then the form, then the closing body and html
    ''' tags. Every request value passes through JavaScriptStringEncode, which escapes characters
    ''' such as quotes and backslashes.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' Offset 3145 continues the same resource right after the control-tree slices (2340 + 805
        ' = 3145), and it ends at 3145 + 6256 = 9401, where the next write begins.
        Me.WriteUTF8ResourceString(__w, 3145, 6256, False)
        ' Request(name) looks the name up across the query string, form, cookies and server
        ' variables in turn, so a form field or cookie named pt_no can also supply this value.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("pt_no")))
        ' This fragment closes the current single-quoted string, appends the key, and opens a new
        ' string. With pt_no 123 and IpNo 45 the output reads ...123' + '&IpNo=' + '45..., so each
        ' value ends up inside its own quotes.
        __w.Write("' + '&IpNo=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("IpNo")))
        __w.Write("' + '&DoCode=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        __w.Write("' + '&Admitdate=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Admitdate")))
        __w.Write("' + '&CvSlno=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CvSlno")))
        __w.Write("' + '&TrSlno=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("TrSlno")))
        ' Offset 9401 = 3145 + 6256. The True argument matches the other resource writes after the
        ' first one, which passes False.
        Me.WriteUTF8ResourceString(__w, 9401, 2580, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("pt_no")))
        Me.WriteUTF8ResourceString(__w, 11981, 1380, True)
        ' Request lookups ignore case, so "docode" here reads the same value as "DoCode" above.
        ' Pt_No, pt_no, IPNO and IpNo pair up the same way.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("docode")))
        Me.WriteUTF8ResourceString(__w, 13361, 3202, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("pt_no")))
        Me.WriteUTF8ResourceString(__w, 16563, 4679, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("pt_no")))
        ' The same query-string pattern as above, except that the key text is in double quotes.
        ' The single quotes on either side still close and reopen the value strings.
        __w.Write("' + ""&IpNo="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("IpNo")))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        __w.Write("' + ""&Admitdate="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Admitdate")))
        __w.Write("' + ""&CvSlno="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CvSlno")))
        __w.Write("' + ""&TrSlno="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("TrSlno")))
        ' Slice at 21242 and length 5535, ending at 26777, the offset of the last resource write.
        Me.WriteUTF8ResourceString(__w, 21242, 5535, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("IPNO")))
        ' The quote closes the IPNO string. The rest of the fragment starts a new script line
        ' assigning the next value to paramData.PtNo, and the assignment to paramData.CvSlno
        ' follows in the same way.
        __w.Write("'" & vbCrLf & "            paramData.PtNo = '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Pt_No")))
        __w.Write("'" & vbCrLf & "            paramData.CvSlno = '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CvSlno")))
        Me.WriteUTF8ResourceString(__w, 26777, 5817, True)
        ' Controls(0) is the form added in __BuildControlTree; rendering it here puts all the
        ' server controls after the script and resource markup.
        parameterContainer.Controls(0).RenderControl(__w)
        ' These closing tags come after the form, so the form is the last content in the body.
        __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        ' The base call runs before the resource pointer is set, and the pointer is set before the
        ' tree is built, because every resource-based literal in the builders reads from it.
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        ' Passes the page itself as the container, so the form becomes a direct child of the page.
        Me.__BuildControlTree(Me)
        ' Adds the shared dependency list, loaded once in the constructor, to this instance.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation for later reads of the request collections. The Request(...)
        ' lookups in the render method come after this, so input that fails validation throws an
        ' exception when those lookups read it.
        Me.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a constant, so the value is the same for every instance and request; the
        ' framework uses this hash to identify the page's control tree.
        Return -2113114476
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
