Namespace Cylaza.Sysatro.CAS.Core
    'An admission's discharge summary and the files attached to it
    Public Class DischargeSummaryBLL

        'Records the transaction number on the admission's discharge summary of that doctor; True when stored
        Public Function UpdateTrslno(ByVal trSlno As String, ByVal ipNo As String, ByVal doCode As String) As Boolean
            Return (New ClassDbFunctions).ExecuteNonQuery("UPDATE DISCHARGE_SUMMARY SET DSC_TRSLNO = @p0 WHERE DSC_IPNO = @p1 AND DSC_DOCODE = @p2", trSlno, ipNo, doCode) > 0
        End Function

        'The number of the summary, "" when there is none
        Public Function LoadDsslno(ByVal ipNo As String, ByVal cvSlno As String, ByVal trSlno As String) As String
            Dim dt As DataTable = (New ClassDbFunctions).GetDataTable("SELECT DSN_SLNO FROM DISCHARGE_SUMMARY WHERE DSC_IPNO = @p0 AND DSC_CVSLNO = @p1 AND DSC_TRSLNO = @p2", ipNo, cvSlno, trSlno)
            Return If(dt.Rows.Count > 0, dt.Rows(0)("DSN_SLNO").ToString(), "")
        End Function

        'Records the file against the summary, with the admission's dates and the patient's age that the dto carries
        Public Sub SaveDSPatientDetails(ByVal dto As PatientFileDto, ByVal ipNo As String, ByVal cvSlno As String, ByVal trSlno As String)
            Call (New PatientFileBLL).Save(dto, CInt(LoadDsslno(ipNo, cvSlno, trSlno)))
        End Sub
    End Class
End Namespace
