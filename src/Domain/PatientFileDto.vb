Namespace Cylaza.Sysatro.CAS.Domain
    'An attached patient file as the attachment page records it
    Public Class PatientFileDto
        ''' <summary>
        ''' Holds the SFN_PATHID of the FTP store the file went to, and is written to PFN_FTPPATHID.
        ''' </summary>
        Public Property ftpFilePathID As Integer
        Public Property IpNo As String
        Public Property DocCode As String
        Public Property DocumentDate As DateTime
        Public Property PtNo As String
        Public Property PatientDescription As String
        Public Property PatientFileName As String
        Public Property PatientFileType As String
        ''' <summary>
        ''' Holds text rather than bytes. A 3000-byte upload is recorded as "3".
        ''' </summary>
        Public Property PatientFileSize As String
        Public Property UserCode As String
        Public Property VisitSlno As String
        ''' <summary>
        ''' Holds the folder (FILE_FOLDER.FFN_SLNO) the file is filed in.
        ''' </summary>
        Public Property physlno As Integer
        Public Property ftpFileName As String
        ''' <summary>
        ''' These five values reach the database only when the file is saved against a discharge
        ''' summary. Otherwise NULL is stored in their place.
        ''' </summary>
        Public Property ipddate As DateTime
        Public Property IPD_disc As DateTime
        Public Property DayAge As Integer
        Public Property MonthAge As Integer
        Public Property YearAge As Integer
        Public Property CvSlno As String
        Public Property TrSlno As String
    End Class
End Namespace
