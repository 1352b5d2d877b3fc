''' <summary>The page's postbacks and its unload call, from the page as it was rendered.</summary>
Public Class PostBackTests
    ''' <summary>
    ''' Returns the first cell of the first row. It returns Nothing when there is no row and when
    ''' the cell is DB null, so Assert.Null covers both cases.
    ''' </summary>
    Private Shared Function Scalar(ByVal sql As String, ByVal ptNo As String) As Object
        Dim dt As DataTable = Db.Query(sql, ptNo)
        Return If(dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)), Nothing, dt.Rows(0)(0))
    End Function

    <Fact>
    Public Sub SavedRemarksAreShownOnTheNextLoad()
        Dim ptNo As String = NewPatient(), site As New Site, url As String = Site.PageUrl(ptNo)
        ' Posts every field the page rendered, with txtRemarks changed and btnSaveRemarks as the
        ' event target.
        site.PostBack(url, site.GetText(url), "btnSaveRemarks", "txtRemarks", "fall risk")
        Assert.Equal("fall risk", Scalar("SELECT ptalertremarks FROM patient WHERE pt_no = @p0", ptNo))
        ' The remark is stored as typed but expected in title case on the next load.
        Assert.Contains(">Fall Risk</textarea>", site.GetText(url))
    End Sub

    <Fact>
    Public Sub ADischargeDateFromTodayIsSavedAndAPastOrMalformedOneIsRefused()
        Dim ptNo As String = NewPatient(), site As New Site, url As String = Site.PageUrl(ptNo)
        Dim page As String = site.GetText(url)
        ' The refused values are yesterday, a date that does not exist, and an empty box.
        For Each refused As String In {Date.Today.AddDays(-1).ToString("dd/MM/yyyy"), "31/02/2027", ""}
            ' Each attempt posts the first page again, so nothing from a refused answer carries
            ' into the next try.
            Dim answer As String = site.PostBack(url, page, "btnSaveApprDisDate", "txtAprxDisDate", refused)
            ' For a non-empty refused date, the save button is expected to stay visible. The empty
            ' case skips this check.
            If refused <> "" Then Assert.Matches("id=""btnSaveApprDisDate""[^>]*display: ?inline-block", answer)
            ' The negative lookahead requires that the box has no non-empty value attribute, so
            ' the rejected text is cleared.
            Assert.Matches("name=""txtAprxDisDate""(?![^>]*value=""[^""])", answer)
            Assert.Null(Scalar("SELECT ipd_predisdate FROM ip_admission WHERE pt_no = @p0", ptNo))
        Next
        Dim today As String = Date.Today.ToString("dd/MM/yyyy")
        site.PostBack(url, page, "btnSaveApprDisDate", "txtAprxDisDate", today)
        ' Today is accepted and stored as a date with no time part.
        Assert.Equal(Date.Today, Scalar("SELECT ipd_predisdate FROM ip_admission WHERE pt_no = @p0", ptNo))
        Assert.Contains("value=""" & today & """", site.GetText(url))
    End Sub

    <Fact>
    Public Sub MarkingAndUnmarkingADonorFlipsTheFlagAndTheButton()
        Dim ptNo As String = NewPatient(), site As New Site, url As String = Site.PageUrl(ptNo)
        Dim marked As String = site.PostBack(url, site.GetText(url), "btnDonor")
        Assert.Equal("Y", Scalar("SELECT isdonor FROM ip_admission WHERE pt_no = @p0", ptNo))
        Assert.Contains("value=""Unmark Donor""", marked)
        Assert.Contains("id=""lblDonor""", marked)
        ' The answer from the first postback is posted this time, because the donor state and the
        ' button label come from it.
        Dim unmarked As String = site.PostBack(url, marked, "btnDonor")
        Assert.Equal("N", Scalar("SELECT isdonor FROM ip_admission WHERE pt_no = @p0", ptNo))
        Assert.Contains("value=""Donor""", unmarked)
        Assert.DoesNotContain("id=""lblDonor""", unmarked)
    End Sub

    <Fact>
    Public Sub TheRefreshButtonsShowWhatChangedSinceThePageWasOpened()
        Dim ptNo As String = NewPatient(), site As New Site, url As String = Site.PageUrl(ptNo)
        Dim page As String = site.GetText(url)
        ' These changes are made after the page was rendered. Each refresh posts the old page and
        ' must still show the new data.
        Db.Execute("INSERT INTO allergy (pt_no, kind, genericname) VALUES (@p0, 'D', 'IBUPROFEN')", ptNo)
        Db.Execute("UPDATE patient SET ptalertremarks = 'diabetic' WHERE pt_no = @p0", ptNo)
        Db.Execute("INSERT INTO clinical_problem (pt_no, cpc_clproblem) VALUES (@p0, 'Anaemia')", ptNo)
        Assert.Contains("Ibuprofen", site.PostBack(url, page, "btnRefreshAllergy"))
        Assert.Contains(">Diabetic</textarea>", site.PostBack(url, page, "btnRefreshPatientInfo"))
        Assert.Contains(">Anaemia</div>", site.PostBack(url, page, "btnRefreshClinicalProblem"))
    End Sub

    <Fact>
    Public Sub LeavingThePageOrTheDSUserButtonReleasesTheDischargeSummaryLock()
        Dim ptNo As String = NewPatient(), site As New Site, url As String = Site.PageUrl(ptNo, "CV1")
        ' The lock's admission number is built in SQL from the patient number, and the user is
        ' someone other than the signed-in U1.
        Dim lockSql As String = "INSERT INTO ds_open_user (pt_no, ipno, cvslno, usercode) VALUES (@p0, 'I' || substr(@p0, 2), 'CV1', 'U2')"
        Db.Execute(lockSql, ptNo)
        ' Calls the page method UnloadDisUser directly with a JSON body, as the browser does when
        ' the page unloads.
        Dim answer As String = Site.Read(site.Send(Site.Root & "/EMR/IPConsult.aspx/UnloadDisUser",
            "{""paramData"":{""PtNo"":""" & ptNo & """,""IPNO"":""" & IpOf(ptNo) & """,""CvSlno"":""CV1""}}", "application/json"))
        ' The ASP.NET page-method response wraps the returned string in a "d" property.
        Assert.Equal("{""d"":""True""}", answer)
        Assert.Null(Scalar("SELECT usercode FROM ds_open_user WHERE pt_no = @p0", ptNo))
        ' The lock is put back so that the btnDSUser path can be checked separately.
        Db.Execute(lockSql, ptNo)
        site.PostBack(url, site.GetText(url), "btnDSUser")
        Assert.Null(Scalar("SELECT usercode FROM ds_open_user WHERE pt_no = @p0", ptNo))
    End Sub
End Class
