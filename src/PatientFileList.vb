'The file list that the attachment page's LoadFile() loads into DivContent1:
'the patient's files in the folder (PT_NO, physlno), or with CallFrom=DS those of the discharge summary (dsslno)
Public Class EMR_PatientFileList
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Returning False makes ASP.NET use a new handler instance for every request.
    ''' </summary>
    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return False
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim Genfun As New Cylaza.Sysatro.CAS.Core.GenFunction
        ' Ends the request with a redirect to sign-in when the session has no UserCode, so no
        ' query runs for an anonymous caller.
        Genfun.CheckSession()
        Dim Request As HttpRequest = context.Request
        Dim PtFileBll As New Cylaza.Sysatro.CAS.Core.PatientFileBLL()
        Dim dtFiles As DataTable
        ' In summary mode the folder is ignored: for example, dsslno=7 lists every file of summary
        ' 7. Otherwise only folder files with no summary are listed, so summary attachments never
        ' appear in a folder list.
        If Request("CallFrom") = "DS" Then
            dtFiles = PtFileBll.GetPatientFiles(Request("PT_NO"), 0, Val(Request("dsslno")))
        Else
            dtFiles = PtFileBll.GetPatientFiles(Request("PT_NO"), Val(Request("physlno")), 0)
        End If

        Dim sbList As New Text.StringBuilder("<table id=""tblFileList"" class=""FileList""><thead><tr><th></th><th>File Name</th><th>Document Date</th>" &
                                             "<th>Description</th><th>Type</th><th>Size (KB)</th></tr></thead><tbody>")
        For Each row As DataRow In dtFiles.Rows
            sbList.Append("<tr><td>")
            ' Only image rows get a checkbox, and its value is the file's PFN_SLNO.
            If row("PFC_FILETYPE").ToString() = "Image" Then
                sbList.Append("<input type=""checkbox"" class=""chkAllFilescls"" value=""" & row("PFN_SLNO").ToString() & """ />")
            End If
            ' The date is written as dd/MM/yyyy in the invariant culture. Name, description and
            ' size are HTML-encoded.
            sbList.Append("</td><td>" & HttpUtility.HtmlEncode(row("PFC_FILENAME")) & "</td><td>" & CDate(row("PFD_DOCUMENTDATE")).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) &
                          "</td><td>" & HttpUtility.HtmlEncode(row("PFC_DESCRIPTION")) & "</td><td>" & row("PFC_FILETYPE").ToString() & "</td><td>" & HttpUtility.HtmlEncode(row("PFC_FILESIZE")) & "</td></tr>")
        Next
        ' The empty row spans all six header columns.
        If dtFiles.Rows.Count = 0 Then
            sbList.Append("<tr><td colspan=""6"">No files in this folder.</td></tr>")
        End If
        sbList.Append("</tbody></table>")
        ' The fragment is sent as HTML so it can be loaded directly into the page's div.
        context.Response.ContentType = "text/html"
        context.Response.Write(sbList.ToString())
    End Sub
End Class
