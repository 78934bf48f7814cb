Namespace Cylaza.Sysatro.CAS.Core
    'Upload limits and file types from web.config
    Public Class AppsettingsBLL

        'httpRuntime maxRequestLength, in KB
        Public Function GetMaxRequestLength() As String
            ' Reads the effective httpRuntime section, so the value may come from web.config or
            ' from a machine-level default.
            Dim runtime As System.Web.Configuration.HttpRuntimeSection = CType(System.Web.Configuration.WebConfigurationManager.GetSection("system.web/httpRuntime"), System.Web.Configuration.HttpRuntimeSection)
            ' MaxRequestLength is returned as its KB count in text form, not as bytes.
            Return runtime.MaxRequestLength.ToString()
        End Function

        ''' <summary>
        ''' Returns the raw setting text without splitting it, and Nothing when the key is absent.
        ''' </summary>
        Public Function GetDocumentFileTypes() As String
            Return ConfigurationManager.AppSettings("DocumentFileTypes")
        End Function

        ''' <summary>
        ''' Same as the document types, but for the ImageFileTypes key.
        ''' </summary>
        Public Function GetImageFileTypes() As String
            Return ConfigurationManager.AppSettings("ImageFileTypes")
        End Function
    End Class
End Namespace
