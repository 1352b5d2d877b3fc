Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Text
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Partial Class EMR_IPConsult
    Inherits System.Web.UI.Page

#Region "GenMethods"
    ''' <summary>
    ''' Builds the doctor's side menu as an accordion of HTML from the rows returned for the
    ''' session's hospital and user, and writes it into menuContainer. A new group block opens
    ''' whenever MenuGroupId differs from the previous row's, so rows must arrive grouped: a group
    ''' id that comes back after another group opens a second block with the same radio id. Returns
    ''' True once the HTML is assigned. On any exception it logs and returns False, leaving the
    ''' container as it was.
    ''' </summary>
    Private Function LoadDoctorsMenu() As Boolean
        Dim objMenu As New MenuBLL
        Dim objMandatory As New MandatoryPageParameterSettingBLL
        Dim dtMenu As New DataTable
        Dim objGen As New GenFunction
        Dim sMenuName As String
        Dim arrMandatory() As String
        Dim LoadControls As Boolean

        Dim sbAccordion As New StringBuilder
        Dim bVisible As Boolean = False
        Dim sMyUrl As String = ""
        ' prvNode starts at 0, so the first row with a positive group id opens a group without
        ' emitting closing tags first.
        Dim prvNode As Integer
        Dim dr As DataRow
        LoadControls = False
        arrMandatory = Nothing
        Try
            dtMenu = objMenu.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "WI", "E", "")
            For Each dr In dtMenu.Select
                ' A change of group closes the previous block's article and div, but only once a
                ' positive group id has been seen.
                If prvNode <> dr("MenuGroupId") Then
                    If prvNode > 0 Then
                        sbAccordion.AppendLine("</article>")
                        sbAccordion.AppendLine("</div>")
                    End If

                    sbAccordion.AppendLine("<div class='divMenuGroup'>")
                    ' Every group's radio shares the name 'accordion', so the browser keeps at
                    ' most one group checked at a time; the label's for attribute ties the group
                    ' title to its radio.
                    sbAccordion.AppendLine("<input id='ac-" & dr("MenuGroupId") & "' name='accordion' type='radio' />")
                    sbAccordion.AppendLine("<label class='GroupTitle' for='ac-" & dr("MenuGroupId") & "'>" & dr("MenuGroup") & "</label>")
                    sbAccordion.AppendLine("<article class='ac-medium'>")

                End If
                ' The URL gets the visit context appended. With no query string it starts one with
                ' "?", otherwise it continues with "&". For example, "Notes.aspx" becomes
                ' "Notes.aspx?Pt_No=…&IpNo=…", and "Notes.aspx?a=1" becomes
                ' "Notes.aspx?a=1&Pt_No=…".
                sMyUrl = dr("MenuUrl")
                If sMyUrl.IndexOf("?") > -1 Then
                    ' The test needs "exturl" after position 0, so a URL that begins with it does
                    ' not match. Only URLs that already carry a query string have their @
                    ' placeholders replaced with request and session values.
                    If sMyUrl.ToLower.IndexOf("exturl") > 0 Then
                        sMyUrl = sMyUrl.Replace("@AdmitDate", Request("AdmitDate"))
                        sMyUrl = sMyUrl.Replace("@pt_no", Request("pt_no"))
                        sMyUrl = sMyUrl.Replace("@DoCode", Request("DoCode"))
                        sMyUrl = sMyUrl.Replace("@IpNo", Request("IpNo"))
                        sMyUrl = sMyUrl.Replace("@usercode", Session("UserCode"))
                        sMyUrl = sMyUrl.Replace("@username", Session("UserName"))
                        sMyUrl = sMyUrl.Replace("@HoCode", Session("HoCode"))
                    End If
                    sMyUrl += "&Pt_No=" & Request("pt_no")
                Else
                    sMyUrl += "?Pt_No=" & Request("pt_no")
                End If
                ' These parameters are added to every item, external or not, after the Pt_No that
                ' opened or continued the query string.
                sMyUrl += "&IpNo=" & Request("IpNo")
                sMyUrl += "&DoCode=" & Request("DoCode")
                sMyUrl += "&AdmitDate=" & Request("AdmitDate")
                sMyUrl += "&CvSlno=" & Request("CvSlno")
                sMyUrl += "&TrSlno=" & Request("TrSlno")

                sMyUrl += "&OPIP=IP"
                sMyUrl += "&Cmodule=WI"
                sMyUrl = sMyUrl & "&MenuId=" & dr("MenuId")
                sMyUrl = sMyUrl & "&MenuName=" & dr("MenuName")

                ' The item's id and data-url are HTML-encoded for the attribute context. The
                ' ExtUrl class is chosen by the same "exturl" test, made on the finished URL.
                sbAccordion.AppendLine("<div id='" & HttpUtility.HtmlEncode(dr("MenuId").ToString()) & "' data-url='" & HttpUtility.HtmlEncode(sMyUrl) & "' class='SMenu " & IIf(sMyUrl.ToLower.IndexOf("exturl") > 0, "ExtUrl", "") & "'>" & dr("MenuName") & "</div>")


                prvNode = dr("MenuGroupId")
            Next
            ' Closes the last open group, since the loop only closes a group when the next one
            ' starts.
            If prvNode > 0 Then
                sbAccordion.AppendLine("</article>")
                sbAccordion.AppendLine("</div>")
            End If
            ' The choice is based on row count, so an empty result shows the no-rights message
            ' instead of an empty accordion.
            If dtMenu.Rows.Count > 0 Then
                menuContainer.InnerHtml = sbAccordion.ToString
            Else
                menuContainer.InnerHtml = "<div style='margin-top:10px;padding-left:10px;font-size:12px;'>There is no menu available for you. You have no rights !<div>"
            End If
            LoadControls = True
        Catch ex As Exception
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

            LoadControls = False
        End Try
        Return LoadControls
    End Function
    ''' <summary>
    ''' Passes the visit's patient, IP number, consultation serial and the code "C" to
    ''' CheckDSOpenUser. This is the same call UnloadDisUser makes from client script.
    ''' </summary>
    Protected Sub btnDSUser_ServerClick(sender As Object, e As EventArgs) Handles btnDSUser.ServerClick
        Dim objIpDischarge As New IPDischargeBLL
        objIpDischarge.CheckDSOpenUser(Request("Pt_No"), Request("IPNO"), Request("CvSlno"), "C")
    End Sub
    ''' <summary>
    ''' Fills the patient banner from several lookups: patient row, doctor, admission, insurance
    ''' scheme, approximate discharge date and infection status. Work stops at the first exception,
    ''' which is logged. Labels filled before that point keep their values and later ones stay as
    ''' rendered. If pt_no is absent, sPtNo is Nothing and .Length throws straight into the catch.
    ''' An empty pt_no leaves everything untouched.
    ''' </summary>
    Private Function LoadPatientInfo() As Boolean
        Dim objPat As New PatientBLL
        Dim objGen As New GenFunction
        Dim dtPatient As New DataTable
        Dim sPat As String = ""
        Dim sAddress, sMsg As String
        Dim objcrit As New Criteria
        Dim objDoctor As DoctorBLL
        Dim odoc As DoctorDto
        Dim dt, dtAdmission As DataTable
        Dim sDocName As String
        sDocName = ""
        Dim objDoc As New DoctorDto
        Dim bReturn As Boolean
        objDoctor = New DoctorBLL
        dtAdmission = New DataTable
        Dim objIpConsult As New IPConsultBLL

        Dim objReference As New ReferenceBLL

        Dim objSetting As New SettingsBLL()
        Dim objHospitalSetting As New HospitalSettingsDto()

        Try
            objHospitalSetting = objSetting.GetHospitalSettings()

            ' The setting is kept in session so it outlives this request.
            Session("HospitalTime") = objHospitalSetting.NursesBackDateEditInHours

            Dim sPtNo As String = Request("pt_no")
            If sPtNo.Length > 0 Then
                dtPatient = objPat.GetPatientById(sPtNo.Trim, "IP", Request("IpNo"), "", "")
                ' Row 0 is read without a count check, so a patient lookup with no rows throws and
                ' is logged by the catch.
                lblPatientId.InnerText = dtPatient.Rows(0)("PT_NO")
                lblid.InnerText = dtPatient.Rows(0)("PT_NO")
                ' ProperCase capitalises the first letter of each word and lowers the rest.
                lblPatientName.InnerText = StrConv(dtPatient.Rows(0)("PTC_PTNAME"), VbStrConv.ProperCase)
                lblname.InnerText = StrConv(dtPatient.Rows(0)("PTC_PTNAME"), VbStrConv.ProperCase)

                objcrit.Clear()
                objcrit.Add("DoCode", "=", Request("DoCode"), "")
                ' ElementAtOrDefault(0) yields Nothing when no doctor matches. In that case the
                ' DocName access on the next line throws, and the catch skips every label below.
                objDoc = objDoctor.Retrieve(objcrit).ElementAtOrDefault(0)
                ' A qualification is appended after a comma only when it is non-empty. For
                ' example, name "ABC" with qualification "MD" gives "Dr. ABC, MD".
                sDocName = "Dr. " + objDoc.DocName
                If objDoc.DocQualification <> "" Then
                    sDocName = sDocName + ", " + objDoc.DocQualification
                End If

                LblDocName.InnerText = sDocName
                LblDoc.InnerText = sDocName


                LblDoc.Attributes.Add("title", sDocName)
                ' sPat is still empty here, so the date-of-birth labels are cleared rather than
                ' filled.
                lblPatientDob.InnerText = sPat
                hdnDocCode.Value = Request("DoCode").Trim

                lblVisitDate.InnerText = Request("Admitdate")

                dtAdmission = objIpConsult.Get_IPAdmissDetails(Request("IpNo").Trim)
                If Not dtAdmission Is Nothing AndAlso dtAdmission.Rows.Count > 0 Then
                    lblBedNo.InnerText = "Bed No: " & dtAdmission.Rows(0)("BEDNO")
                    lblBedNo.Attributes.Add("title", dtAdmission.Rows(0)("BEDNO"))
                    lblBedNumber.InnerText = "Bed No: " & dtAdmission.Rows(0)("BEDNO")
                End If

                ' This is a plain string comparison against today's date in dd/MM/yyyy. Any other
                ' format, a missing leading zero, or a missing VisitDate counts as a back-dated
                ' visit, and the banner is turned red with a tooltip.
                If Request("VisitDate") <> objGen.GetDateString(Date.Today, "dd/MM/yyyy") Then
                    RunScript(" $(document).ready(function () {$('#divVisitInfo').css('background-color', 'rgb(245, 11, 11)');});", False)
                    RunScript(" $(document).ready(function () {$('#divVisitInfo').attr('title', 'Back Date Visit');});", False)
                End If
                ' btnDonor.Value doubles as the donor state: btnDonor_ServerClick reads "Unmark
                ' Donor" to decide which way to toggle. When ISDONOR is null or there is no
                ' admission row, the button's visibility is left as rendered.
                If Not dtAdmission Is Nothing AndAlso dtAdmission.Rows.Count > 0 AndAlso Not IsDBNull(dtAdmission.Rows(0)("ISDONOR")) Then
                    If dtAdmission.Rows(0)("ISDONOR") = "Y" Then
                        lblDonor.Visible = True
                        btnDonor.Visible = True
                        btnDonor.Value = "Unmark Donor"
                        btnDonor.Attributes.Add("title", "Unmark Donor")
                        lblTitleDonor.Visible = True
                    Else
                        lblDonor.Visible = False
                        btnDonor.Visible = True
                        lblTitleDonor.Visible = False
                        btnDonor.Value = "Donor"
                        btnDonor.Attributes.Add("title", "Mark as Donor")
                    End If
                Else
                    lblDonor.Visible = False
                    lblTitleDonor.Visible = False
                End If
                lbldob.InnerText = sPat

                ' Builds the demographics line from gender, blood group and the non-zero parts of
                ' the age. For example, M, "B+", 34 years, 2 months and 0 days gives "Male  B+/
                ' 34Y 2M". GetGender never returns empty, so the two-space separator is always
                ' added.
                sPat = ""
                sPat += Me.GetGender(dtPatient.Rows(0)("PTC_SEX"))
                If sPat <> "" Then
                    sPat += "  "
                End If
                sPat &= IIf(IsDBNull(dtPatient.Rows(0)("BLGROUP")), "", dtPatient.Rows(0)("BLGROUP"))

                If dtPatient.Rows(0)("PTN_YEARAGE") > 0 Then
                    If sPat <> "" Then
                        sPat += "/ "
                    End If
                    sPat &= (dtPatient.Rows(0)("PTN_YEARAGE")) & "Y"
                End If
                If dtPatient.Rows(0)("PTN_MONTHAGE") > 0 Then
                    If sPat <> "" Then
                        sPat += " "
                    End If
                    sPat &= (dtPatient.Rows(0)("PTN_MONTHAGE")) & "M"
                End If
                If dtPatient.Rows(0)("PTN_DAYAGE") > 0 Then
                    If sPat <> "" Then
                        sPat += " "
                    End If
                    sPat &= (dtPatient.Rows(0)("PTN_DAYAGE")) & "D"
                End If
                lblPatientAge.InnerText = sPat
                lblAge.InnerText = sPat
                lblPatientContact.InnerText = IIf(IsDBNull(dtPatient.Rows(0)("PTC_MOBILE")), "", "Contacts : " & dtPatient.Rows(0)("PTC_MOBILE"))
                lblDistrict.InnerText = IIf(IsDBNull(dtPatient.Rows(0)("DT_DESC")), "", "District : " & dtPatient.Rows(0)("DT_DESC"))

                lblpatientInsurance.InnerText = IIf(IsDBNull(dtPatient.Rows(0)("PTC_INSURANCECOMPANY")), "", dtPatient.Rows(0)("PTC_INSURANCECOMPANY"))


                ' Each non-null address part is followed by ", ". Trim removes the final space and
                ' Substring drops the final comma. For example, "12 main st", null, "town", null
                ' and "600001" becomes "12 main st, town, 600001," and then "12 Main St, Town,
                ' 600001".
                sAddress = ""
                If Not IsDBNull(dtPatient.Rows(0)("PTC_LOADD1")) Then
                    sAddress = dtPatient.Rows(0)("PTC_LOADD1") & ", "
                End If
                If Not IsDBNull(dtPatient.Rows(0)("PTC_LOADD2")) Then
                    sAddress &= dtPatient.Rows(0)("PTC_LOADD2") & ", "
                End If
                If Not IsDBNull(dtPatient.Rows(0)("PTC_LOADD3")) Then
                    sAddress &= dtPatient.Rows(0)("PTC_LOADD3") & ", "
                End If
                If Not IsDBNull(dtPatient.Rows(0)("PTC_LOADD4")) Then
                    sAddress &= dtPatient.Rows(0)("PTC_LOADD4") & ", "
                End If
                If Not IsDBNull(dtPatient.Rows(0)("PTC_LOPIN")) Then
                    sAddress &= dtPatient.Rows(0)("PTC_LOPIN") & ", "
                End If
                sAddress = sAddress.Trim
                If sAddress.Length > 0 Then
                    sAddress = StrConv(sAddress.Substring(0, sAddress.Length - 1), VbStrConv.ProperCase)
                End If

                lblPatientAddress.InnerText = sAddress
                ' The remarks panel is hidden unless alert remarks exist. SavePatientRemarks later
                ' reads the same txtRemarks control.
                DivRemarks.Style("display") = "none"
                If Not IsDBNull(dtPatient.Rows(0)("PtAlertRemarks")) Then
                    txtRemarks.InnerText = StrConv(dtPatient.Rows(0)("PtAlertRemarks"), VbStrConv.ProperCase)
                    DivRemarks.Style("display") = "block"
                Else
                    txtRemarks.InnerText = ""
                    DivRemarks.Style("display") = "none"
                End If
                If Not IsDBNull(dtPatient.Rows(0)("OCCUPATION")) Then
                    lblPatientOccupation.Visible = True
                    lblPatientOccupation.InnerText = StrConv(dtPatient.Rows(0)("OCCUPATION"), VbStrConv.ProperCase)
                Else
                    lblPatientOccupation.InnerText = " "
                    lblPatientOccupation.Visible = False
                End If
                If Not IsDBNull(dtPatient.Rows(0)("PatientPhoto")) Then
                    ' The photo path joins WebImagePath, a backslash-delimited PatientPhoto folder
                    ' and the stored file name.
                    imgPhoto.Src = objHospitalSetting.WebImagePath + "\PatientPhoto\" & dtPatient.Rows(0)("PatientPhoto")
                End If


                If dtPatient.Rows.Count > 0 Then
                    If Not IsDBNull(dtPatient.Rows(0)("PTC_PTTYPE")) Then
                        ' Only the codes "VI" and "VV" show an icon. Any other type leaves both
                        ' icons as rendered.
                        If dtPatient.Rows(0)("PTC_PTTYPE") = "VI" Then
                            imgVIP.Visible = True
                        ElseIf dtPatient.Rows(0)("PTC_PTTYPE") = "VV" Then
                            imgVVIP.Visible = True
                        End If
                    End If
                End If
                Dim dtInsuranceDetails As New DataTable
                Dim objAdmnBll As New InPatientBLL
                ' A non-null insurslno shows the insurance icon; failing that, a non-null sccode
                ' shows the scheme icon. If both are null, the icons keep their rendered state but
                ' the label and schemedesc are still shown.
                dtInsuranceDetails = objAdmnBll.InsuranceScheme(Request("IpNo"), "")
                If dtInsuranceDetails.Rows.Count > 0 Then
                    If Not IsDBNull(dtInsuranceDetails.Rows(0).Item("insurslno")) Then
                        imgInsStat.Visible = True
                        imgSchStat.Visible = False
                    ElseIf Not IsDBNull(dtInsuranceDetails.Rows(0).Item("sccode")) Then
                        imgInsStat.Visible = False
                        imgSchStat.Visible = True
                    End If
                    lblInsuranceSchemeStat.Visible = True
                    lblInsurSchemeName.InnerText = dtInsuranceDetails.Rows(0).Item("schemedesc")
                Else
                    lblInsuranceSchemeStat.Visible = False
                End If
                Dim objPatient As New PatientBLL
                Dim dtAprxPatInfo As New DataTable
                dtAprxPatInfo = objPatient.LoadApproxDisDate(Request("pt_no"), Request("IpNo"))
                If dtAprxPatInfo.Rows.Count <> 0 Then
                    ' The date is written in dd/MM/yyyy with the invariant culture, the same
                    ' format SavePatientApprxDischargeDate parses back.
                    txtAprxDisDate.Value = CDate(dtAprxPatInfo.Rows(0)("IPD_PREDISDATE")).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                End If
                Dim InfectionStatus As String

                InfectionStatus = objReference.CheckInfectionStatus(sPtNo)

                ' Only the button matching the returned status is shown. Any other status leaves
                ' both buttons as rendered.
                If InfectionStatus = "CN" Then
                    btnContagious.Visible = True
                    btnVulnerble.Visible = False
                ElseIf InfectionStatus = "VL" Then
                    btnVulnerble.Visible = True
                    btnContagious.Visible = False
                End If

            End If

        Catch ex As Exception
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Function
    ''' <summary>
    ''' Shows the first clinical-problem row for the patient, or hides the panel and its heading
    ''' when there is none. Exceptions are logged.
    ''' </summary>
    Private Function LoadClinicalProblemDetails() As Boolean

        Dim dtClinicalProblem As New DataTable
        Dim oGeneral As New GenFunction
        Dim objConsult As New OpConsultBLL
        Dim oOpconsultDto As New OpConsultDto
        Try
            Dim arrClinicProb As String()

            dtClinicalProblem = objConsult.GetClinicalProblemDetails(Request("pt_no"))
            If dtClinicalProblem.Rows.Count > 0 Then
                divClinicalProblem.Visible = True
                divCPhead.Visible = True
                divClinicalProblem.InnerText = dtClinicalProblem.Rows(0)("CPC_CLProblem")
                ' vbCrLf is replaced before vbCr and vbLf, so a CR LF pair becomes one "<br />"
                ' instead of two.
                divClinicalProblem.Attributes.Add("ToolTip", dtClinicalProblem.Rows(0)("CPC_CLProblem").ToString.Replace(vbCrLf, "<br />").Replace(vbCr, "<br />").Replace(vbLf, "<br />"))

            Else
                divClinicalProblem.Visible = False
                divCPhead.Visible = False
            End If

        Catch ex As Exception
            oGeneral.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Function
    ''' <summary>
    ''' Reads the session doctor's FixedConsultPanel setting, not the DoCode from the query string.
    ''' It pins panels by clicking their images once the document is ready. Value 1 pins the doctor
    ''' dialog, 2 the patient info, and 3 both. Any other value does nothing.
    ''' </summary>
    Private Sub FixPanels()

        Dim objDoctorSettings As New DoctorSettingsDto
        Dim objSettingsBLL As New SettingsBLL
        objDoctorSettings = objSettingsBLL.GetDoctorSettings(Session("DoCode"))
        Select Case (objDoctorSettings.FixedConsultPanel)
            Case 1 'DoctorDialog

                RunScript("$('img','#DivDialogTitle').click();", True)
            Case 2 'DivPatientInfo
                RunScript("$('img','#divPinPatientInfo').click();", True)
            Case 3 'both Doctor and Patient info panel
                RunScript("$('img','#DivDialogTitle').click();$('img','#divPinPatientInfo').click();", True)
        End Select
    End Sub
    ''' <summary>
    ''' Renders the allergy panel from three lookups for the patient, which differ only in the type
    ''' code passed. The heading counts only the first two tables, while iCounter also counts the
    ''' single "others" row. For example, 2 rows plus 1 row plus an others row gives "3 Nos.", rows
    ''' numbered 1 to 3, an unnumbered others row, and iCounter 4. The panel is visible whenever
    ''' iCounter is above zero, so an others row alone shows it.
    ''' </summary>
    Private Function LoadAllergies() As Boolean
        Dim objAllergy As New AllergiesBLL
        Dim dtIPAllergy As New DataTable
        Dim dtOpAllergy As New DataTable
        Dim sbAllergy As StringBuilder
        Dim bReturnValue As Boolean
        Dim prvReaction As String = ""
        sbAllergy = New StringBuilder
        Dim iCounter As Integer = 0
        Dim dtOthers As New DataTable
        Try
            Dim sPtNo As String = Request("pt_no")
            If sPtNo.Length > 0 Then
                dtIPAllergy = objAllergy.RetrieveAsDt(sPtNo, 50, "D")

                dtOpAllergy = objAllergy.RetrieveAsDt(sPtNo, 50, "X")

                dtOthers = objAllergy.RetrieveAsDt(sPtNo, 50, "")
                sbAllergy.Append("<h1 class='AllergyTitle'>Allergies ( " & dtIPAllergy.Rows.Count + dtOpAllergy.Rows.Count & " Nos. )</h1>")
                sbAllergy.Append("<div  style='max-height:170px;overflow:auto;margin-top:5px;padding: 4px;box-sizing: border-box;'>")
                sbAllergy.Append("<table width='100%' style='word-break:break-word;'>")
                Dim dr As DataRow
                For Each dr In dtIPAllergy.Select
                    If prvReaction.Length > 0 Then
                        prvReaction &= "<br/>"
                    End If
                    iCounter += 1
                    sbAllergy.Append("<tr>")
                    sbAllergy.Append("<td style='padding-right:8px;vertical-align:top;border-bottom:1px solid rgb(230, 230, 230);color:gray;width:12%''>" & iCounter & ".")
                    sbAllergy.Append("</td><td style='vertical-align:top;border-bottom:1px solid rgb(230, 230, 230);white-space: normal;word-break: break-word;'>")
                    ' The generic name is followed by the medicine item in parentheses when
                    ' present, then proper-cased. For example, "amoxicillin" with "500 mg tab"
                    ' gives "Amoxicillin (500 Mg Tab) ".
                    sbAllergy.Append(StrConv(dr("GenericName") & IIf(IsDBNull(dr("MedicineItem")), "", " (" & dr("MedicineItem") & ") "), VbStrConv.ProperCase))
                    sbAllergy.Append("</td></tr>")
                Next
                Dim dr1 As DataRow
                For Each dr1 In dtOpAllergy.Select
                    If prvReaction.Length > 0 Then
                        prvReaction &= "<br/>"
                    End If
                    iCounter += 1
                    sbAllergy.Append("<tr>")
                    sbAllergy.Append("<td style='padding-right:8px;vertical-align:top;border-bottom:1px solid rgb(230, 230, 230);color:gray'>" & iCounter & ".")
                    sbAllergy.Append("</td><td style='vertical-align:top;border-bottom:1px solid rgb(230, 230, 230);white-space: normal;word-break: break-word;'>")
                    ' These rows are proper-cased first and HTML-encoded afterwards, so the casing
                    ' applies to the raw text.
                    sbAllergy.Append(HttpUtility.HtmlEncode(StrConv(dr1("ALGYTYPE") & " (" & dr1("OTHERALLERGY") & ") ", VbStrConv.ProperCase)))
                    sbAllergy.Append("</td></tr>")
                Next
                'Others text

                If dtOthers IsNot Nothing AndAlso dtOthers.Rows.Count > 0 Then
                    sbAllergy.Append("<tr>")
                    iCounter += 1
                    sbAllergy.Append("<td style='vertical-align:top;border-bottom:1px solid rgb(230, 230, 230);font-weight: bold;'>")
                    ' Only the first others row is used. "NKA" is matched case-insensitively
                    ' through ToUpper and shown as a fixed phrase; any other text is HTML-encoded.
                    If dtOthers.Rows(0)("OTHERALLERGY").ToString.ToUpper = "NKA" Then
                        sbAllergy.Append("No Known Allergies")
                    Else
                        sbAllergy.Append(HttpUtility.HtmlEncode(dtOthers.Rows(0)("OTHERALLERGY")))

                    End If

                    sbAllergy.Append("</td></tr>")
                End If
                'end others
                sbAllergy.Append("</table>")
                sbAllergy.Append("</div>")
                DivAlergy.InnerHtml = sbAllergy.ToString()
                If iCounter > 0 Then
                    DivAlergy.Visible = True
                Else
                    DivAlergy.Visible = False
                End If

            End If

        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            bReturnValue = False
        End Try
        Return bReturnValue
    End Function
    ''' <summary>
    ''' Shows either the referral or the transfer panel for the visit. CvSlno takes precedence, and
    ''' TrSlno is used only when CvSlno is empty. With no rows, or neither serial, the panel is
    ''' hidden. With an empty pt_no its visibility is left unchanged. Returns True unless an
    ''' exception is logged.
    ''' </summary>
    Private Function LoadReferrenceTransferDet() As Boolean
        Dim objIpconsult As New IPConsultBLL
        Dim dtReferrInfo As New DataTable
        Dim sFromDoctor As String = ""
        Dim sbIPReferrDet As New StringBuilder
        Dim bReturnValue As Boolean
        Try
            Dim sPtNo As String = Request("pt_no")
            If sPtNo.Length > 0 Then
                'All the Referrals and Transfers Are Checked by their Corresponding slno only.
                If Request("CvSlno") <> "" Then
                    dtReferrInfo = objIpconsult.GetReferrenceTransferDetails(Request("CvSlno"), "CV")
                    If dtReferrInfo.Rows.Count > 0 Then
                        ' The heading carries the consultation serial and patient number as
                        ' encoded data attributes, and is styled as clickable for the reference
                        ' summary.
                        sbIPReferrDet.Append("<h1 id='btnRefReqSummary' data-cvslno='" + HttpUtility.HtmlEncode(Request("CvSlno")) + "' data-ptno='" + HttpUtility.HtmlEncode(Request("pt_no")) + "' data-reqtype='IP' class='ReferenceTitle' style='background-color: rgb(121, 185, 121);margin-top: -10px;cursor:pointer'>Reference as IP<img src='../img/Letters.png'  class='NewButton' style='float:right;width:10px;height:10px;margin-top: 1px;margin-right: 3px;' title='Show Reference Summary'  /></h1>")
                        sbIPReferrDet.Append("<div  style='max-height:190px;overflow:auto;margin-top:5px'>")
                        sbIPReferrDet.Append("<table style='width:100%'>")
                        sbIPReferrDet.Append("<tr>")
                        sbIPReferrDet.Append("<td style='vertical-align:top;border-bottom:1px solid rgb(230, 230, 230)'>")
                        sbIPReferrDet.Append("Reference as IP from Dr. " & dtReferrInfo.Rows(0)("Doctor") & "   [" & StrConv(dtReferrInfo.Rows(0)("SpecialityName"), VbStrConv.ProperCase) & "]")
                        sbIPReferrDet.Append("</td></tr>")
                        sbIPReferrDet.Append("<tr><td>")
                        sbIPReferrDet.Append("Reference On : " & CDate(dtReferrInfo.Rows(0)("CDate")).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
                        sbIPReferrDet.Append("</td></tr>")
                        sbIPReferrDet.Append("<tr><td>")
                        ' The requested date keeps a 12-hour time with AM/PM, while the reference
                        ' date shows only the day.
                        sbIPReferrDet.Append("Requested Date : " & CDate(dtReferrInfo.Rows(0)("RequestedDate")).ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture))
                        sbIPReferrDet.Append("</td></tr>")
                        sbIPReferrDet.Append("</table>")
                        sbIPReferrDet.Append("</div>")
                        DivReferrence.InnerHtml = sbIPReferrDet.ToString()
                        DivReferrence.Visible = True
                    Else
                        DivReferrence.Visible = False
                    End If
                ElseIf Request("TrSlno") <> "" Then
                    dtReferrInfo = objIpconsult.GetReferrenceTransferDetails(Request("TrSlno"), "TR")
                    If dtReferrInfo.Rows.Count > 0 Then
                        sbIPReferrDet.Append("<h1 class='ReferenceTitle' style='background-color: rgb(255, 142, 129);'>Transferred</h1>")
                        sbIPReferrDet.Append("<div  style='max-height:190px;overflow:auto;margin-top:5px'>")
                        sbIPReferrDet.Append("<table style='width:100%'>")
                        sbIPReferrDet.Append("<tr>")
                        sbIPReferrDet.Append("<td style='vertical-align:top;border-bottom:1px solid rgb(230, 230, 230);'>")
                        sbIPReferrDet.Append("Transferred To Dr.  " & dtReferrInfo.Rows(0)("Doctor") & "   [" & StrConv(dtReferrInfo.Rows(0)("SpecialityName"), VbStrConv.ProperCase) & "]")
                        sbIPReferrDet.Append("</td></tr>")
                        sbIPReferrDet.Append("<tr><td>")
                        sbIPReferrDet.Append("Transferred On : " & CDate(dtReferrInfo.Rows(0)("CDate")).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
                        sbIPReferrDet.Append("</td></tr>")
                        sbIPReferrDet.Append("</table>")
                        sbIPReferrDet.Append("</div>")
                        DivReferrence.InnerHtml = sbIPReferrDet.ToString()
                        DivReferrence.Visible = True
                    Else
                        DivReferrence.Visible = False
                    End If
                Else
                    DivReferrence.Visible = False
                End If

            End If
            bReturnValue = True

        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            bReturnValue = False
        End Try
        Return bReturnValue
    End Function
    ''' <summary>
    ''' On the first request it checks the session, then runs the loaders in order. FixPanels
    ''' follows LoadPatientInfo, and every RunScript call adds its own ready handler. hdnServerDate
    ''' is refreshed on postbacks too, in the format yyyy/M/dd: month without a leading zero, day
    ''' with one.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim objGen As New GenFunction
            objGen.CheckSession()
            LoadDoctorsMenu()
            LoadPatientInfo()
            FixPanels()
            LoadAllergies()
            LoadReferrenceTransferDet()
            LoadClinicalProblemDetails()
            RunScript("ResetDatePickers();", True)
        End If
        hdnServerDate.Value = DateTime.Now.ToString("yyyy/M/dd", CultureInfo.InvariantCulture)
    End Sub
    ''' <summary>
    ''' Saves the trimmed remarks text for the patient. On success it hides the save button and
    ''' shows the remarks panel; otherwise it keeps the button showing. The date pickers are
    ''' re-initialised whether or not pt_no is present.
    ''' </summary>
    Private Function SavePatientRemarks() As Boolean
        Dim objPatientBll As New PatientBLL

        Dim bResult As Boolean
        Try
            Dim sPtNo As String = Request("pt_no")
            If sPtNo.Length > 0 Then
                bResult = objPatientBll.SavePatientRemarks(sPtNo, txtRemarks.Value.Trim, "", "", "", "", "")
                If bResult Then
                    btnSaveRemarks.Style("display") = "none"
                    DivRemarks.Style("display") = "block"
                Else
                    btnSaveRemarks.Style("display") = "block"
                End If
            End If
            RunScript("ResetDatePickers();", True)

        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try

    End Function
    ''' <summary>
    ''' Validates and saves the approximate discharge date typed in dd/MM/yyyy. An empty box saves
    ''' nothing and only resets the pickers. An unparseable date, or one before today, clears the
    ''' box and re-shows the save button. Today itself is accepted because the comparison is strict.
    ''' Returns True or False from the save, and exceptions are logged.
    ''' </summary>
    Private Function SavePatientApprxDischargeDate() As Boolean
        Dim objPatient As New PatientBLL
        Dim objGen As New GenFunction
        Dim apprxdate As DateTime
        Dim dToday As DateTime
        Dim bSave As Boolean
        Dim objIPConsultDto As New IPConsultDto
        ' Today is formatted and parsed back through dd/MM/yyyy so it carries no time of day,
        ' matching the parsed input for the comparison.
        objGen.ConvertToDate(Date.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), dToday, "dd/MM/yyyy")
        If txtAprxDisDate.Value <> "" Then
            If objGen.ConvertToDate(txtAprxDisDate.Value, apprxdate, "dd/MM/yyyy") Then
                If apprxdate < dToday Then
                    txtAprxDisDate.Focus()
                    txtAprxDisDate.Value = ""
                    btnSaveApprDisDate.Style("display") = "inline-block"
                    RunScript("ResetDatePickers();", True)
                    Exit Function
                Else
                    objIPConsultDto.ApproxDischargeDate = apprxdate
                End If
            Else
                txtAprxDisDate.Focus()
                txtAprxDisDate.Value = ""
                btnSaveApprDisDate.Style("display") = "inline-block"
                RunScript("ResetDatePickers();", True)
                Exit Function
            End If
            Try
                objIPConsultDto.PatientNo = Request("pt_no")
                ' The admission date from the query string becomes the DTO's visit date, and the
                ' IP number becomes its visit serial.
                objGen.ConvertToDate(Request("Admitdate"), objIPConsultDto.VisitDate, "dd/MM/yyyy")
                objIPConsultDto.DoctorCode = Request("DoCode")
                objIPConsultDto.VisitSlNo = Request("IpNo")

                If objIPConsultDto.PatientNo.ToString <> "" And objIPConsultDto.VisitDate.ToString <> "" Then

                    bSave = objPatient.SaveApproximateDischargeDate(objIPConsultDto)
                    If bSave = True Then
                        btnSaveApprDisDate.Style("display") = "none"
                        DivApprDisDate.Style("display") = "block"
                        RunScript("ResetDatePickers();", True)
                        Return True
                    Else
                        btnSaveApprDisDate.Style("display") = "inline-block"
                        RunScript("ResetDatePickers();", True)
                        Return False
                    End If
                End If
            Catch ex As Exception
                objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            End Try
        End If
        RunScript("ResetDatePickers();", True)

    End Function
    ''' <summary>
    ''' Clears the current user's access flags, then looks up flags for this patient. If any remain
    ''' it returns True. Otherwise it records a flag for this doctor, user, patient and IP number
    ''' and returns False. An exception also returns False.
    ''' </summary>
    Private Function PatientInfoAccessedCheck() As Boolean
        Dim objPatientBLL As New PatientBLL
        Dim dtFlag As DataTable = New DataTable
        Try
            objPatientBLL.RemoveFlagPatientInfoAccess(Session("UserCode"), Session("HoCode"), "")
            dtFlag = objPatientBLL.GetFlagPatientInfoAccess(Request("pt_no"))
            If dtFlag.Rows.Count > 0 Then
                Return True
            Else
                objPatientBLL.SetFlagPatientInfoAccess(Session("DoCode"), Session("UserCode"), Request("PT_NO"), Request("IpNo"))
                Return False
            End If
        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Shows a message in divMessage, or empties and hides it when the message is empty. With
    ''' bAutoHide it fades out after 6000 ms.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)
        Dim script As String
        If sMessage = "" Then 'No message to display so hide the message container
            script = "$('#divMessage').html('').hide();"
        Else
            script = "$('#divMessage').html('" & sMessage & "');$('#divMessage').show();"
            If bAutoHide Then
                script = script & "$('#divMessage').delay(6000).fadeOut('slow');"
            End If
        End If
        ' RegisterClientScriptBlock keeps only one block per type and key. The timestamp plus Rnd
        ' makes the key differ for each call in a request, so earlier messages are not dropped.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(500), script, True)
    End Sub

    ''' <summary>
    ''' The patient banner is reloaded together with the allergies.
    ''' </summary>
    Protected Sub btnRefreshAllergy_ServerClick(sender As Object, e As EventArgs) Handles btnRefreshAllergy.ServerClick
        LoadAllergies()
        LoadPatientInfo()
        RunScript("ResetDatePickers();", True)
    End Sub

    Protected Sub btnRefreshPatientInfo_ServerClick(sender As Object, e As EventArgs) Handles btnRefreshPatientInfo.ServerClick
        LoadPatientInfo()
        RunScript("ResetDatePickers();", True)
    End Sub
    Protected Sub btnSaveRemarks_ServerClick(sender As Object, e As EventArgs) Handles btnSaveRemarks.ServerClick
        SavePatientRemarks()
    End Sub
#End Region

    ''' <summary>
    ''' Registers client script, wrapped in a jQuery document-ready handler when addScriptTag is
    ''' True. The key uses the same timestamp-plus-Rnd scheme as ShowMessage, so several scripts in
    ''' one postback all run.
    ''' </summary>
    Private Sub RunScript(Script As String, Optional addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    Protected Sub btnSaveApprDisDate_ServerClick(sender As Object, e As EventArgs) Handles btnSaveApprDisDate.ServerClick
        SavePatientApprxDischargeDate()
    End Sub
    Protected Sub btnRefreshClinicalProblem_ServerClick(sender As Object, e As EventArgs) Handles btnRefreshClinicalProblem.ServerClick
        LoadClinicalProblemDetails()
    End Sub


    ''' <summary>
    ''' Toggles donor status. The direction comes from the button's current caption: "Unmark Donor"
    ''' sends "N" and anything else sends "Y". On success the caption flips. On failure the controls
    ''' return to the unmarked "Donor" state, and the client hides lblTitleDonor as well.
    ''' </summary>
    Protected Sub btnDonor_ServerClick(sender As Object, e As EventArgs) Handles btnDonor.ServerClick
        Dim objPatientBll As New PatientBLL
        Dim DonorType As String = ""

        If btnDonor.Value = "Unmark Donor" Then
            DonorType = "N"
        Else
            DonorType = "Y"
        End If
        If objPatientBll.SetPatientAsDonor(Request("IPNo").ToString, DonorType) Then
            btnDonor.Visible = True
            lblDonor.Visible = True
            If DonorType = "Y" Then
                btnDonor.Value = "Unmark Donor"
                btnDonor.Attributes.Add("title", "Unmark Donor")
            Else
                btnDonor.Value = "Donor"
                btnDonor.Attributes.Add("title", "Mark as Donor")
                lblDonor.Visible = False
                lblTitleDonor.Visible = False
                RunScript("$('#lblTitleDonor').hide();", False)
            End If
        Else
            lblDonor.Visible = False
            lblTitleDonor.Visible = False
            RunScript("$('#lblTitleDonor').hide();", False)
            btnDonor.Visible = True
            btnDonor.Value = "Donor"
            btnDonor.Attributes.Add("title", "Mark as Donor")
        End If
    End Sub

    ''' <summary>
    ''' Page method called from client script with keys PtNo, IPNO and CvSlno. It makes the same
    ''' CheckDSOpenUser call as btnDSUser and returns the text "True" or "False". A missing key
    ''' throws, which is logged and gives "False".
    ''' </summary>
    <System.Web.Services.WebMethod()>
    Public Shared Function UnloadDisUser(ByVal paramData As Dictionary(Of String, String)) As String
        Try
            Dim objIpDischarge As New IPDischargeBLL
            objIpDischarge.CheckDSOpenUser(paramData("PtNo"), paramData("IPNO"), paramData("CvSlno"), "C")
            Return "True"
        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "False"
        End Try

    End Function
    ''' <summary>
    ''' Maps M, F and T to words. "O" and every other code give "Other", so the result is never
    ''' empty.
    ''' </summary>
    Private Function GetGender(ByVal GenderCode As String) As String
        Select Case GenderCode
            Case "M"
                Return "Male"
            Case "F"
                Return "Female"
            Case "T"
                Return "Transgender"
            Case "O"
                Return "Other"
            Case Else
                Return "Other"
        End Select
    End Function
End Class
