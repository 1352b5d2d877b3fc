''' <summary>
''' These tests run the business classes against the live database, and most of them start from a
''' new patient made by NewPatient. PatientBLLTests covers the age columns of the banner row, the
''' load-save-load cycle of the approximate discharge date, and the donor flag. The other classes
''' check allergy kinds and limits, the insurance filter, clearing the discharge-summary lock, menu
''' rights, doctor criteria, doctor settings, reference types and the order of clinical problems.
''' Column names in the assertions vary in case and still resolve, because a DataRow column lookup
''' falls back to a case-insensitive match.
''' </summary>
Public Class PatientBLLTests
    <Fact>
    Public Sub AgesAreCountedFromTheBirthDateAndAreZeroWithoutOne()
        ' This birth date is 2 years, 3 months and 5 days before today, so the expected ages are
        ' 2, 3 and 5.
        Dim ptNo As String = NewPatient(Date.Today.AddYears(-2).AddMonths(-3).AddDays(-5))
        Dim row As DataRow = New PatientBLL().GetPatientById(ptNo, "IP", IpOf(ptNo), "", "").Rows(0)
        ' The ::int casts make these cells Int32, so they equal the Integer literals.
        Assert.Equal({2, 3, 5}, {row("PTN_YEARAGE"), row("PTN_MONTHAGE"), row("PTN_DAYAGE")})

        Dim noDob As String = NewPatient()
        row = New PatientBLL().GetPatientById(noDob, "IP", IpOf(noDob), "", "").Rows(0)
        ' A patient created without a date is expected to get zeros from COALESCE.
        Assert.Equal({0, 0, 0}, {row("PTN_YEARAGE"), row("PTN_MONTHAGE"), row("PTN_DAYAGE")})
    End Sub

    <Fact>
    Public Sub TheApproximateDischargeDateHasNoRowUntilItIsSaved()
        Dim ptNo As String = NewPatient()
        Dim bll As New PatientBLL
        ' Before any save, the IS NOT NULL filter returns no row.
        Assert.Equal(0, bll.LoadApproxDisDate(ptNo, IpOf(ptNo)).Rows.Count)
        Dim dto As New IPConsultDto With {.PatientNo = ptNo, .VisitSlNo = IpOf(ptNo), .ApproxDischargeDate = Date.Today.AddDays(3)}
        Assert.True(bll.SaveApproximateDischargeDate(dto))
        ' This comparison holds because SaveApproximateDischargeDate stores only the .Date part.
        Assert.Equal(Date.Today.AddDays(3), bll.LoadApproxDisDate(ptNo, IpOf(ptNo)).Rows(0)("IPD_PREDISDATE"))
        dto.VisitSlNo = "none"
        ' An admission number that matches nothing updates zero rows, so the save returns False.
        Assert.False(bll.SaveApproximateDischargeDate(dto))
    End Sub

    <Fact>
    Public Sub TheDonorFlagIsSetOnlyOnAnExistingAdmission()
        Dim ptNo As String = NewPatient()
        Assert.True(New PatientBLL().SetPatientAsDonor(IpOf(ptNo), "Y"))
        ' The flag is read back through IPConsultBLL, which selects isdonor from the same
        ' admission row.
        Assert.Equal("Y", New IPConsultBLL().Get_IPAdmissDetails(IpOf(ptNo)).Rows(0)("ISDONOR"))
        Assert.False(New PatientBLL().SetPatientAsDonor("none", "Y"))
    End Sub
End Class

Public Class AllergiesBLLTests
    <Fact>
    Public Sub EachKindIsReadApartAndCappedAtTheMaximum()
        Dim ptNo As String = NewPatient()
        For Each drug As String In {"A", "B", "C"}
            Db.Execute("INSERT INTO allergy (pt_no, kind, genericname) VALUES (@p0, 'D', @p1)", ptNo, drug)
        Next
        Db.Execute("INSERT INTO allergy (pt_no, kind, algytype, otherallergy) VALUES (@p0, 'X', 'FOOD', 'NUTS')", ptNo)
        Db.Execute("INSERT INTO allergy (pt_no, kind, otherallergy) VALUES (@p0, '', 'NKA')", ptNo)
        Dim bll As New AllergiesBLL
        ' LIMIT 2 with ORDER BY slno returns A and B, the first two drug rows by slno.
        Assert.Equal({"A", "B"}, bll.RetrieveAsDt(ptNo, 2, "D").Rows.Cast(Of DataRow).Select(Function(r) r("GenericName").ToString()))
        ' Single() also proves that the three D rows do not appear under kind X.
        Assert.Equal("FOOD", bll.RetrieveAsDt(ptNo, 50, "X").Rows.Cast(Of DataRow).Single()("ALGYTYPE"))
        ' The empty-string kind matches only the free-text row.
        Assert.Equal("NKA", bll.RetrieveAsDt(ptNo, 50, "").Rows.Cast(Of DataRow).Single()("OTHERALLERGY"))
    End Sub
End Class

Public Class InPatientBLLTests
    <Fact>
    Public Sub OnlyAnInsuredOrSchemeAdmissionHasARow()
        Dim insured As String = NewPatient(), scheme As String = NewPatient(), neither As String = NewPatient()
        Db.Execute("UPDATE ip_admission SET insurslno = 7, schemedesc = 'CARE' WHERE ipno = @p0", IpOf(insured))
        Db.Execute("UPDATE ip_admission SET sccode = 'S1', schemedesc = 'STATE' WHERE ipno = @p0", IpOf(scheme))
        Dim bll As New InPatientBLL
        Assert.Equal(7, bll.InsuranceScheme(IpOf(insured), "").Rows(0)("insurslno"))
        ' An admission with only a scheme still returns a row, with insurslno as DBNull.
        Assert.True(IsDBNull(bll.InsuranceScheme(IpOf(scheme), "").Rows(0)("insurslno")))
        Assert.Equal("STATE", bll.InsuranceScheme(IpOf(scheme), "").Rows(0)("schemedesc"))
        ' With both insurslno and sccode null, the filter leaves no row.
        Assert.Equal(0, bll.InsuranceScheme(IpOf(neither), "").Rows.Count)
    End Sub
End Class

Public Class IPDischargeBLLTests
    <Fact>
    Public Sub ClearingRemovesOnlyThatAdmissionsLock()
        Dim ptNo As String = NewPatient(), otherPt As String = NewPatient()
        ' The two locks share a cvslno and a user and differ only in patient and admission.
        Db.Execute("INSERT INTO ds_open_user (pt_no, ipno, cvslno, usercode) VALUES (@p0, @p1, 'CV9', 'U2'), (@p2, @p3, 'CV9', 'U2')",
            ptNo, IpOf(ptNo), otherPt, IpOf(otherPt))
        Dim bll As New IPDischargeBLL
        ' Mode "C" deletes before selecting, so the cleared admission returns no rows.
        Assert.Equal(0, bll.CheckDSOpenUser(ptNo, IpOf(ptNo), "CV9", "C").Rows.Count)
        ' Any other mode only reads. This lock survived the delete because the delete also
        ' filtered on pt_no and ipno.
        Assert.Equal(1, bll.CheckDSOpenUser(otherPt, IpOf(otherPt), "CV9", "").Rows.Count)
    End Sub
End Class

Public Class MenuBLLTests
    <Fact>
    Public Sub OnlyTheUsersItemsInThatHospitalAndModuleAreShownByGroup()
        Dim user As String = NewId("U"), other As String = NewId("U")
        ' ON CONFLICT DO NOTHING lets these fixed ids be inserted again on later runs.
        Db.Execute("INSERT INTO menu_group VALUES (901, 'G1'), (900, 'G0') ON CONFLICT DO NOTHING")
        Db.Execute("INSERT INTO menu VALUES (9001, 901, 'A', 'a.aspx', 'WI', 'E'), (9002, 900, 'B', 'b.aspx', 'WI', 'E'), (9003, 900, 'C', 'c.aspx', 'OP', 'E') ON CONFLICT DO NOTHING")
        Db.Execute("INSERT INTO user_menu VALUES ('H1', @p0, 9001), ('H1', @p0, 9002), ('H1', @p0, 9003), ('H2', @p1, 9001)", user, other)
        Dim dt As DataTable = New MenuBLL().GetUserMenuData("H1", user, "", "WI", "E", "")
        ' Item 9003 is in module OP, so it is left out. B (group 900) comes before A (group 901)
        ' because rows are ordered by group id first.
        Assert.Equal({"B", "A"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("MenuName").ToString()))
        ' This user's only right is in hospital H2, so nothing matches H1.
        Assert.Equal(0, New MenuBLL().GetUserMenuData("H1", other, "", "WI", "E", "").Rows.Count)
    End Sub
End Class

Public Class DoctorBLLTests
    <Fact>
    Public Sub CriteriaAreJoinedByTheirJoinerAndUnknownFieldsAreRefused()
        Dim d1 As String = NewId("D"), d2 As String = NewId("D")
        Db.Execute("INSERT INTO doctor (docode, docname) VALUES (@p0, 'X'), (@p1, 'Y')", d1, d2)
        Dim crit As New Criteria
        crit.Add("DoCode", "=", d1, "OR")
        ' "docode" matches the "DoCode" column case-insensitively. This criterion's empty joiner
        ' is never read, so the first criterion's "OR" joins the two.
        crit.Add("docode", "=", d2, "")
        ' Both sides are sorted, so only which rows come back is compared.
        Assert.Equal({d1, d2}.OrderBy(Function(s) s), New DoctorBLL().Retrieve(crit).Select(Function(d) d.DoCode).OrderBy(Function(s) s))
        crit.Clear()
        ' The field name is not in the whitelist, so Retrieve throws before any SQL is built.
        crit.Add("docname; DROP TABLE doctor", "=", "X", "")
        Assert.Throws(Of ArgumentException)(Function() New DoctorBLL().Retrieve(crit))
    End Sub
End Class

Public Class SettingsAndConsultTests
    <Fact>
    Public Sub ADoctorWithoutSettingsPinsNothing()
        Assert.Equal(0, New SettingsBLL().GetDoctorSettings(NewId("D")).FixedConsultPanel)
        ' Doctor D1 is expected to have a settings row with value 3, both panels pinned.
        Assert.Equal(3, New SettingsBLL().GetDoctorSettings("D1").FixedConsultPanel)
    End Sub

    <Fact>
    Public Sub AReferenceIsFoundOnlyUnderItsOwnType()
        Dim ptNo As String = NewPatient(), slno As String = NewId("C")
        Db.Execute("INSERT INTO ip_reference (slno, reftype, pt_no, docode) VALUES (@p0, 'TR', @p1, 'D2')", slno, ptNo)
        Assert.Equal("Arun Menon", New IPConsultBLL().GetReferrenceTransferDetails(slno, "TR").Rows(0)("Doctor"))
        ' The same serial number under the other type finds nothing, because reftype is part of
        ' the filter.
        Assert.Equal(0, New IPConsultBLL().GetReferrenceTransferDetails(slno, "CV").Rows.Count)
    End Sub

    <Fact>
    Public Sub TheLatestClinicalProblemComesFirst()
        Dim ptNo As String = NewPatient()
        ' One row is a day older, so enteredon DESC puts 'new' first.
        Db.Execute("INSERT INTO clinical_problem (pt_no, cpc_clproblem, enteredon) VALUES (@p0, 'new', now()), (@p0, 'old', now() - interval '1 day')", ptNo)
        Assert.Equal("new", New OpConsultBLL().GetClinicalProblemDetails(ptNo).Rows(0)("CPC_CLProblem"))
    End Sub
End Class
