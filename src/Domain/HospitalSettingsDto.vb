Namespace Cylaza.Sysatro.CAS.Domain
    'The hospital-wide FTP store for patient files
    Public Class HospitalSettingsDto
        Public Property FtpImagePath As String
        Public Property FtpUserName As String
        Public Property FtpPassword As String
    End Class
End Namespace
