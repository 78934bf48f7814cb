Namespace Cylaza.Sysatro.CAS.Core
    'The files attached to a patient's record
    Public Class PatientFileBLL

        'The FTP store assigned to the patient (SFN_PATHID, SFC_FTPPATH, SFC_FTPPATHUSNAME, SFC_FTPPATHPWD); no row when none is
        Public Function GetScannedFilePath(ByVal ptNo As String) As DataTable
            Return (New ClassDbFunctions).GetDataTable(
                "SELECT s.SFN_PATHID, s.SFC_FTPPATH, s.SFC_FTPPATHUSNAME, s.SFC_FTPPATHPWD FROM PATIENT p " &
                "JOIN SCANNED_FILEPATH s ON s.SFN_PATHID = p.PTN_PATHID WHERE p.PTC_PTNO = @p0", ptNo)
        End Function

        Public Sub Save(ByVal dto As PatientFileDto)
            Save(dto, Nothing)
        End Sub

        'Records the file; dsSlno names the discharge summary it is attached to, Nothing for a file of a folder
        Friend Sub Save(ByVal dto As PatientFileDto, ByVal dsSlno As Object)
            Dim isDS As Boolean = dsSlno IsNot Nothing
            With dto
                Call (New ClassDbFunctions).ExecuteNonQuery(
                    "INSERT INTO PATIENT_FILE (PFC_PTNO, PFC_IPNO, PFC_DOCODE, PFC_VISITSLNO, PFN_PHYSLNO, PFD_DOCUMENTDATE, PFC_DESCRIPTION, " &
                    "PFC_FILENAME, PFC_FTPFILENAME, PFC_FILETYPE, PFC_FILESIZE, PFN_FTPPATHID, PFC_USERCODE, PFN_DSSLNO, PFC_CVSLNO, PFC_TRSLNO, " &
                    "PFD_ADMITDATE, PFD_DISCHARGEDATE, PFN_DAYAGE, PFN_MONTHAGE, PFN_YEARAGE) VALUES " &
                    "(@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20)",
                    .PtNo, .IpNo, .DocCode, .VisitSlno, .physlno, .DocumentDate, .PatientDescription,
                    .PatientFileName, .ftpFileName, .PatientFileType, .PatientFileSize, .ftpFilePathID, .UserCode, dsSlno, .CvSlno, .TrSlno,
                    IIf(isDS, .ipddate, Nothing), IIf(isDS, .IPD_disc, Nothing), IIf(isDS, .DayAge, Nothing), IIf(isDS, .MonthAge, Nothing), IIf(isDS, .YearAge, Nothing))
            End With
        End Sub

        'The files recorded for the patient in the folder, or with dsSlno those of that discharge summary, newest first
        Public Function GetPatientFiles(ByVal ptNo As String, ByVal folderSlno As Integer, ByVal dsSlno As Integer) As DataTable
            Return (New ClassDbFunctions).GetDataTable(
                "SELECT PFN_SLNO, PFC_FILENAME, PFD_DOCUMENTDATE, PFC_DESCRIPTION, PFC_FILETYPE, PFC_FILESIZE FROM PATIENT_FILE WHERE PFC_PTNO = @p0 AND " &
                "CASE WHEN @p2 > 0 THEN PFN_DSSLNO = @p2 ELSE PFN_PHYSLNO = @p1 AND PFN_DSSLNO IS NULL END ORDER BY PFD_DOCUMENTDATE DESC, PFN_SLNO DESC",
                ptNo, folderSlno, dsSlno)
        End Function
    End Class
End Namespace
