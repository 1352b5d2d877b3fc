Imports System.Net

''' <summary>The page's jobs, used over HTTP as the browser does.</summary>
Public Class OpenPageTests
    <Fact>
    Public Sub TheSignedInUserSeesThePatientsPage()
        ' The birth date is exactly 40 years ago, which the banner shows as "40Y".
        Dim ptNo As String = NewPatient(Date.Today.AddYears(-40)), cvSlno As String = NewId("C")
        ' The name is stored in upper case and expected in title case below. The VI patient type
        ' is paired with the imgVIP marker check below.
        Db.Execute("UPDATE patient SET ptc_ptname = 'ANNA JOSE', ptc_pttype = 'VI' WHERE pt_no = @p0", ptNo)
        Db.Execute("INSERT INTO allergy (pt_no, kind, genericname, medicineitem) VALUES (@p0, 'D', 'ASPIRIN', NULL)", ptNo)
        Db.Execute("INSERT INTO allergy (pt_no, kind, otherallergy) VALUES (@p0, '', 'nka')", ptNo)
        Db.Execute("INSERT INTO ip_reference (slno, reftype, pt_no, docode) VALUES (@p0, 'CV', @p1, 'D2')", cvSlno, ptNo)
        ' The "<" checks that the text is HTML-encoded on the page, as "&lt;".
        Db.Execute("INSERT INTO clinical_problem (pt_no, cpc_clproblem) VALUES (@p0, 'Pneumonia, SpO2 <90%')", ptNo)
        Dim page As String = New Site().GetText(Site.PageUrl(ptNo, cvSlno))

        Assert.Contains(">Anna Jose</div>", page)
        Assert.Contains(">Dr. Meera Nair, MBBS, MD</div>", page)
        Assert.Contains(">Female  / 40Y</div>", page)
        Assert.Contains(">Bed No: B1</div>", page)
        ' The link sits in an HTML attribute, so its "&" appears as "&amp;".
        Assert.Contains("Pt_No=" & ptNo & "&amp;IpNo=" & IpOf(ptNo), page)
        Assert.Contains(">Case Sheet</div>", page)
        Assert.Contains("id=""imgVIP""", page)
        ' One drug row plus one free-text row is expected to give a count of 1.
        Assert.Contains("Allergies ( 1 Nos. )", page)
        Assert.Contains("Aspirin", page)
        ' The lower-case free-text "nka" is expected to appear as "No Known Allergies".
        Assert.Contains("No Known Allergies", page)
        Assert.Contains("Reference as IP from Dr. Arun Menon   [General Surgery]", page)
        Assert.Contains(">Pneumonia, SpO2 &lt;90%</div>", page)
        ' D1's settings value of 3 pins both panels, so both pin images are clicked.
        Assert.Contains("$('img','#DivDialogTitle').click();$('img','#divPinPatientInfo').click();", page)
        Assert.Contains("var sPatientQuery = 'Pt_No=" & ptNo & "' + '&IpNo=' + '" & IpOf(ptNo) & "'", page)
        Assert.Contains("paramData.IPNO = '" & IpOf(ptNo) & "'", page)
    End Sub

    <Fact>
    Public Sub ATransferShowsInPlaceOfAReferenceAndAUserWithoutRightsIsToldSo()
        Dim ptNo As String = NewPatient(), trSlno As String = NewId("T")
        Db.Execute("INSERT INTO ip_reference (slno, reftype, pt_no, docode) VALUES (@p0, 'TR', @p1, 'D2')", trSlno, ptNo)
        Db.Execute("INSERT INTO allergy (pt_no, kind, algytype, otherallergy) VALUES (@p0, 'X', 'FOOD', 'milk & eggs')", ptNo)
        Db.Execute("INSERT INTO allergy (pt_no, kind, otherallergy) VALUES (@p0, '', 'Dust -> rash')", ptNo)
        ' A newly made user code is used, which the page is expected to treat as having no rights.
        Dim page As String = New Site(NewId("U")).GetText(Site.PageUrl(ptNo, "", trSlno))
        Assert.Contains("Transferred To Dr.  Arun Menon", page)
        Assert.DoesNotContain("Reference as IP", page)
        Assert.Contains("You have no rights !", page)
        Assert.DoesNotContain("id=""imgVIP""", page)
        ' A typed allergy is expected as its type in title case followed by its text in brackets,
        ' with "&" encoded.
        Assert.Contains("Food (Milk &amp; Eggs)", page)
        ' Free text keeps its case and is only HTML-encoded.
        Assert.Contains("Dust -&gt; rash", page)
        ' Free text other than NKA does not bring in the "No Known Allergies" text.
        Assert.DoesNotContain("No Known Allergies", page)
    End Sub

    <Fact>
    Public Sub AVisitorWithoutASessionIsSentToSignIn()
        ' Site(Nothing) skips sign-in, so the session has no UserCode.
        Dim response As HttpWebResponse = New Site(Nothing).Send(Site.PageUrl("P1001"), Nothing, Nothing)
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        ' CheckSession sends a 302 whose ReturnUrl is the raw URL encoded with lower-case hex,
        ' such as %2f.
        Assert.StartsWith("/Login.aspx?ReturnUrl=%2fEMR%2fIPConsult.aspx", response.Headers("Location"))
    End Sub
End Class
