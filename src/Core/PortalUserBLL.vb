Namespace Cylaza.Sysatro.CAS.Core
    Public Class PortalUserBLL

        'The folders (PHY_SLNO) shared with the patient portal; an empty userCode is every portal user's
        Public Function GetAttachmentFoders(ByVal userCode As String) As DataTable
            Return (New ClassDbFunctions).GetDataTable("SELECT DISTINCT PPN_PHYSLNO AS ""PHY_SLNO"" FROM PORTAL_FOLDER WHERE @p0 = '' OR PPC_USERCODE = @p0", userCode)
        End Function
    End Class
End Namespace
