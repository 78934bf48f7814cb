Namespace Cylaza.Sysatro.CAS.Core
    ''' <summary>
    ''' Reads the single hospital-wide FTP settings row into a HospitalSettingsDto.
    ''' </summary>
    Public Class SettingsBLL

        'The hospital-wide FTP store for patient files
        Public Function GetHospitalSettings() As HospitalSettingsDto
            Dim settings As New HospitalSettingsDto()
            ' LIMIT 1 takes at most one row. When there is none, the dto is returned with all
            ' three properties left Nothing.
            Dim dt As DataTable = (New ClassDbFunctions).GetDataTable("SELECT HSC_FTPIMAGEPATH, HSC_FTPUSERNAME, HSC_FTPPASSWORD FROM HOSPITAL_SETTINGS LIMIT 1")
            If dt.Rows.Count > 0 Then
                ' A NULL column yields "" here, because DBNull.ToString returns the empty string.
                settings.FtpImagePath = dt.Rows(0)("HSC_FTPIMAGEPATH").ToString()
                settings.FtpUserName = dt.Rows(0)("HSC_FTPUSERNAME").ToString()
                settings.FtpPassword = dt.Rows(0)("HSC_FTPPASSWORD").ToString()
            End If
            Return settings
        End Function
    End Class
End Namespace
