Namespace Cylaza.Sysatro.CAS.Core
    Public Class DischargeDiagnosisBLL

        'The admission's Admitdate and Ipd_disc as text in dd/MM/yyyy hh:mm:ss tt
        Public Function GetIPadmissDischarge(ByVal ipNo As String) As DataTable
            Return (New ClassDbFunctions).GetDataTable(
                "SELECT to_char(IPD_ADMITDATE, 'DD/MM/YYYY HH12:MI:SS AM') AS ""Admitdate"", to_char(IPD_DISCHARGEDATE, 'DD/MM/YYYY HH12:MI:SS AM') AS ""Ipd_disc"" " &
                "FROM IP_ADMISSION WHERE IPC_IPNO = @p0", ipNo)
        End Function

        'The patient's age in days, months and years
        Public Function GetPatAge(ByVal ptNo As String) As DataTable
            Return (New ClassDbFunctions).GetDataTable("SELECT PTN_DAYAGE, PTN_MONTHAGE, PTN_YEARAGE FROM PATIENT WHERE PTC_PTNO = @p0", ptNo)
        End Function
    End Class
End Namespace
