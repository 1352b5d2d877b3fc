<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Puts rows in the site's database for a test; every test names its own rows with New Id.</summary>
Module TestDb
    Public Function NewId(ByVal prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 12)
    End Function

    ''' <summary>A patient with one admission; returns the patient number, the admission number is "I" and the rest of it.</summary>
    Public Function NewPatient(Optional ByVal dob As Object = Nothing) As String
        Dim ptNo As String = NewId("P")
        Db.Execute("INSERT INTO patient (pt_no, ptc_ptname, ptc_sex, ptd_dob) VALUES (@p0, 'TEST PATIENT', 'F', @p1)", ptNo, dob)
        Db.Execute("INSERT INTO ip_admission (ipno, pt_no, bedno) VALUES (@p0, @p1, 'B1')", IpOf(ptNo), ptNo)
        Return ptNo
    End Function

    Public Function IpOf(ByVal ptNo As String) As String
        Return "I" & ptNo.Substring(1)
    End Function
End Module
