Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class PatientBLL
        ''' <summary>The patient's banner row; the ages are counted from the date of birth today.</summary>
        Public Function GetPatientById(ByVal sPtNo As String, ByVal sType As String, ByVal sIpNo As String, ByVal sOpNo As String, ByVal sHoCode As String) As DataTable
            ' Only sPtNo filters the row. age() splits the time since ptd_dob into years, months
            ' and days: a birth date 2 years, 3 months and 5 days ago gives 2, 3 and 5. A null
            ' birth date makes all three null, and COALESCE turns each into 0. The ::int cast
            ' makes the cells Int32. The LEFT JOIN keeps a patient whose district doesn't match,
            ' with dt_desc left null.
            Return Db.Query("SELECT p.pt_no, p.ptc_ptname, p.ptc_sex, p.blgroup, " &
                "COALESCE(EXTRACT(YEAR FROM age(current_date, p.ptd_dob)), 0)::int AS ptn_yearage, " &
                "COALESCE(EXTRACT(MONTH FROM age(current_date, p.ptd_dob)), 0)::int AS ptn_monthage, " &
                "COALESCE(EXTRACT(DAY FROM age(current_date, p.ptd_dob)), 0)::int AS ptn_dayage, " &
                "p.ptc_mobile, d.dt_desc, p.ptc_insurancecompany, p.ptc_loadd1, p.ptc_loadd2, p.ptc_loadd3, p.ptc_loadd4, " &
                "p.ptc_lopin, p.ptalertremarks, p.occupation, p.patientphoto, p.ptc_pttype " &
                "FROM patient p LEFT JOIN district d ON d.dt_code = p.dt_code WHERE p.pt_no = @p0", sPtNo)
        End Function

        Public Function SavePatientRemarks(ByVal sPtNo As String, ByVal sRemarks As String, ByVal s1 As String, ByVal s2 As String, ByVal s3 As String, ByVal s4 As String, ByVal s5 As String) As Boolean
            ' Only the remark text is written. Returns True when a patient row with that number
            ' was updated, and False when no such patient exists.
            Return Db.Execute("UPDATE patient SET ptalertremarks = @p1 WHERE pt_no = @p0", sPtNo, sRemarks) > 0
        End Function

        ''' <summary>No row while the admission has no approximate discharge date.</summary>
        Public Function LoadApproxDisDate(ByVal sPtNo As String, ByVal sIpNo As String) As DataTable
            ' The IS NOT NULL filter turns an unset date into an empty table, so callers check
            ' Rows.Count instead of testing a null cell.
            Return Db.Query("SELECT ipd_predisdate FROM ip_admission WHERE pt_no = @p0 AND ipno = @p1 AND ipd_predisdate IS NOT NULL", sPtNo, sIpNo)
        End Function

        Public Function SaveApproximateDischargeDate(ByVal dto As IPConsultDto) As Boolean
            ' .Date drops the time of day, so only the day is stored. VisitSlNo is the value
            ' matched against ipno.
            Return Db.Execute("UPDATE ip_admission SET ipd_predisdate = @p2 WHERE pt_no = @p0 AND ipno = @p1",
                dto.PatientNo, dto.VisitSlNo, dto.ApproxDischargeDate.Date) > 0
        End Function

        Public Function SetPatientAsDonor(ByVal sIpNo As String, ByVal sDonor As String) As Boolean
            ' Returns False when no admission has that ipno, because zero rows are updated.
            Return Db.Execute("UPDATE ip_admission SET isdonor = @p1 WHERE ipno = @p0", sIpNo, sDonor) > 0
        End Function

        ''' <summary>Drops the marks of the patients this user had open.</summary>
        Public Sub RemoveFlagPatientInfoAccess(ByVal sUserCode As String, ByVal sHoCode As String, ByVal sPtNo As String)
            ' Deletes every row for the user, across all patients. The hospital code and patient
            ' number do not narrow the delete.
            Db.Execute("DELETE FROM patient_info_access WHERE usercode = @p0", sUserCode)
        End Sub

        ''' <summary>Who has the patient's information open.</summary>
        Public Function GetFlagPatientInfoAccess(ByVal sPtNo As String) As DataTable
            ' Returns one row per recorded access, for any user or admission of the patient.
            Return Db.Query("SELECT docode, usercode, pt_no, ipno, accessedon FROM patient_info_access WHERE pt_no = @p0", sPtNo)
        End Function

        Public Sub SetFlagPatientInfoAccess(ByVal sDoCode As String, ByVal sUserCode As String, ByVal sPtNo As String, ByVal sIpNo As String)
            ' These rows are read back by pt_no in GetFlagPatientInfoAccess and removed by
            ' usercode in RemoveFlagPatientInfoAccess.
            Db.Execute("INSERT INTO patient_info_access (docode, usercode, pt_no, ipno) VALUES (@p0, @p1, @p2, @p3)", sDoCode, sUserCode, sPtNo, sIpNo)
        End Sub
    End Class
End Namespace
