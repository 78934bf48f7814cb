Namespace Cylaza.Sysatro.CAS.Core
    'The folders that patient files are filed in
    Public Class PhyFileBLL

        'The folders (SlNo, Name, COUNT) of the given state and kind, each with the count of the patient's files in it;
        'folderSlno 0 is every folder, an empty folderName no name filter
        Public Function GetPhyFileCategory(ByVal active As String, ByVal ptNo As String, ByVal folderSlno As Integer, ByVal withCount As Boolean, ByVal isReport As Boolean, ByVal folderName As String) As DataTable
            Return (New ClassDbFunctions).GetDataTable(
                "SELECT f.FFN_SLNO AS ""SlNo"", f.FFC_NAME AS ""Name"", " &
                "(SELECT COUNT(*) FROM PATIENT_FILE p WHERE p.PFN_PHYSLNO = f.FFN_SLNO AND p.PFC_PTNO = @p1 AND p.PFN_DSSLNO IS NULL AND @p3)::integer AS ""COUNT"" " &
                "FROM FILE_FOLDER f WHERE f.FFC_ACTIVE = @p0 AND (@p2 = 0 OR f.FFN_SLNO = @p2) AND f.FFC_REPORT = @p4 AND (@p5 = '' OR f.FFC_NAME = @p5) ORDER BY f.FFN_SLNO",
                active, ptNo, folderSlno, withCount, IIf(isReport, "Y", "N"), folderName)
        End Function

        Public Function GetPhyFolderName(ByVal folderSlno As Integer, ByVal active As String) As String
            Dim dt As DataTable = (New ClassDbFunctions).GetDataTable("SELECT FFC_NAME FROM FILE_FOLDER WHERE FFN_SLNO = @p0 AND FFC_ACTIVE = @p1", folderSlno, active)
            Return If(dt.Rows.Count > 0, dt.Rows(0)("FFC_NAME").ToString(), "")
        End Function
    End Class
End Namespace
