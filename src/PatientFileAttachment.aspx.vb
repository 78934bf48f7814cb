Imports System.IO
Imports System.Data
Imports System.Text
Imports System.Net
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core
Imports System.Reflection
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Configuration
Imports System.Collections.Generic
Imports System.Math
Imports System.Linq
Imports System.Web.Services.WebService
Imports System.Web.Services

Partial Class EMR_PatientFileAttachment
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Runs on every request. On the first load it builds the folder list, narrows it for some
    ''' callers, binds it to both the combo and the repeater, and shows the upload limits. It keeps
    ''' the allowed types in ViewState and selects the first folder. On every request it shows or
    ''' hides buttons according to CallFrom and Popup. On postback it also reapplies the PB folder
    ''' filter and re-highlights the active folder.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Posted file bytes reach FileUpload1 only in a multipart form, so this must be set before
        ' btAdd can see HasFile as True.
        Me.Page.Form.Enctype = "multipart/form-data"
        Try
            Dim Genfun As New GenFunction
            ' The session check runs before any data is loaded, on first loads and postbacks
            ' alike.
            Genfun.CheckSession()

            If Not IsPostBack Then
                Dim file As AppsettingsBLL = New AppsettingsBLL()
                Dim DS_BLL As DischargeSummaryBLL = New DischargeSummaryBLL
                Dim PhyFileBLL As PhyFileBLL = New PhyFileBLL()
                Dim DTphyLoad As New DataTable
                Dim SlnoNew As String
                'For Patient File selection from Emr
                Dim dtuserFloderNames As Data.DataTable

                'For  Get Sub Folder
                If Request("Type") = "Report" Then
                    ' In Report mode the fifth argument is True, and the client script hides the
                    ' new-document and refresh buttons and changes the title; every other mode
                    ' passes False.
                    DTphyLoad = PhyFileBLL.GetPhyFileCategory("Y", Request("PT_NO"), 0, True, True, "")
                    RunScript("$('#divNewDoc,#btnRefresh').hide();$('.TitleDisplay').html('Procedure Results'); $('#tblFileList_filter').addClass('ClsReport');", True)
                Else
                    DTphyLoad = PhyFileBLL.GetPhyFileCategory("Y", Request("PT_NO"), 0, True, False, "")
                End If

                Dim Result As Boolean
                'For Insert Tr_slno
                If Request("CallFrom") = "DS" Then
                    ' For discharge-summary callers, the TR serial number is updated first and the
                    ' DS serial number is then read back. It is kept in hidDsSlno for the client.
                    Result = DS_BLL.UpdateTrslno(Request("TrSlno"), Request("IpNo"), Request("DoCode"))
                    SlnoNew = DS_BLL.LoadDsslno(Request("IPNO"), Request("CVSLNO"), Request("TRSLNo"))
                    hidDsSlno.Value = SlnoNew
                End If


                'For Patient File selection from Emr
                If Not IsNothing(Request("CallFrom")) Then
                    If Request("CallFrom") = "PP" Then
                        ' The list starts with -1 so the IN clause is never empty. For example,
                        ' rows with PHY_SLNO 3 and 7 give "-1,3,7" and the filter "[SlNo] IN
                        ' (-1,3,7)".
                        dtuserFloderNames = (New PortalUserBLL).GetAttachmentFoders("")
                        Dim PortalFolderList As String = "-1"
                        For Each row As DataRow In dtuserFloderNames.Rows
                            PortalFolderList = PortalFolderList & "," & row("PHY_SLNO")
                        Next
                        Dim PortalFolderSelect = DTphyLoad.Select("[SlNo] IN (" & PortalFolderList & ")")
                        ' CopyToDataTable throws on an empty row set, so it is only called when
                        ' something matched. When nothing matches, the full folder list stays
                        ' bound.
                        If PortalFolderSelect.Count > 0 Then
                            DTphyLoad = PortalFolderSelect.CopyToDataTable()
                        End If
                    ElseIf Request("CallFrom") = "PB" Then
                        If Not IsNothing(Request("PHYSlno")) Then
                            If Request("PHYSlno").Trim.Length > 0 Then
                                ' PHYSlno is expected as a comma-separated list of folder serial
                                ' numbers, such as "4,9", and goes straight into the IN filter.
                                Dim PHYSlno = Request("PHYSlno") : Dim PortalFolderSelect = DTphyLoad.Select("[SlNo] IN (" & PHYSlno & ")")
                                If PortalFolderSelect.Count > 0 Then
                                    DTphyLoad = PortalFolderSelect.CopyToDataTable()
                                End If
                            End If
                        End If
                    End If
                End If

                ' The same table feeds the combo (text Name, value Slno) and the repeater of
                ' folder items, so both show the same folders.
                cmbFolder.DataSource = DTphyLoad
                cmbFolder.DataTextField = "Name"
                cmbFolder.DataValueField = "Slno"
                cmbFolder.DataBind()

                rptFileName.DataSource = DTphyLoad
                rptFileName.DataBind()


                ' Values above 1024 are shown divided by 1024 and rounded to two places. For
                ' example, 4096 shows as 4 Mb and 1500 as 1.46 Mb; smaller values are shown as Kb
                ' unchanged.
                hdnMaxFileSize.Value = file.GetMaxRequestLength()
                If hdnMaxFileSize.Value <> "" Then
                    If Val(hdnMaxFileSize.Value) > 1024 Then
                        lblMaxFileSize.Text = "Allowed File Size is <b>" & Math.Round((Val(hdnMaxFileSize.Value) / 1024), 2) & " Mb </b>"
                    Else
                        lblMaxFileSize.Text = "Allowed File Size is <b>" + hdnMaxFileSize.Value + " Kb </b>"
                    End If
                End If
                ' Both type lists go into ViewState in upper case because btAdd and FileUpload
                ' compare them against upper-cased extensions. Both are stored only when the
                ' document type list is not blank.
                Dim sFileTypes As String = file.GetDocumentFileTypes()
                If sFileTypes.Trim <> "" Then
                    lblAllowedTypes.Text = "Allowed File Types are <b>" + sFileTypes + "</b>"
                    ViewState("sFileTypes") = sFileTypes.ToUpper
                    ViewState("sImageTypes") = (file.GetImageFileTypes).ToUpper
                End If


                ' The first folder becomes the default target in the hidden fields; with an empty
                ' list, the hidden fields keep whatever value they held.
                If DTphyLoad.Rows.Count > 0 Then
                    hidphyslno.Value = DTphyLoad.Rows(0)("slno").ToString.Trim
                    hidFolderName.Value = DTphyLoad.Rows(0)("Name").ToString.Trim
                End If


                divAttach.Visible = False
                ' The dd/MM/yyyy invariant format matches the pattern that btAdd and FileUpload
                ' use when they parse this field back.
                txtDocumentDate.Value = Date.Now().ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                If Request("CallFrom") = "DS" Then
                    RunScript("$('#divFileCategoryList').hide();", True)
                    RunScript("SetAlignment();")
                End If

                RunScript("LoadPatFiles();", True)
                ' On the client, the first folder item is marked ActiveList and its id and hidden
                ' serial number are copied into hidliId and hidphyslno, so the selection matches
                ' the server default.
                RunScript("$('#hidliId').val($('#divFileCategoryList ul li:first').attr('id'));$('#hidphyslno').val($('#divFileCategoryList ul li:first input').val());$('#divFileCategoryList ul li').removeClass('ActiveList');$('#divFileCategoryList ul li:first').addClass('ActiveList');", True)


            End If

            ' PrNotes shows only Close. MRDDiagnosis or Popup=C hides all three navigation
            ' buttons. PP also hides New, the title and Refresh. Any other caller gets Prev and
            ' Skip.
            If Request("CallFrom") <> "" AndAlso Request("CallFrom") = "PrNotes" Then
                RunScript("$('#btnPrev').hide();", True)
                RunScript("$('#btnSkip').hide();", True)
                RunScript("$('#btnClose').show();", True)
                DivRightCloseButton.Visible = True
            ElseIf Request("CallFrom") = "MRDDiagnosis" Or Request("popup") = "C" Then
                RunScript("$('#btnPrev').hide();", True)
                RunScript("$('#btnSkip').hide();", True)
                RunScript("$('#btnClose').hide();", True)
                DivRightCloseButton.Visible = False
            ElseIf Request("CallFrom") = "PP" Then
                'EMR-PORTAL PAT
                RunScript("$('#btnPrev').hide();", True)
                RunScript("$('#btnSkip').hide();", True)
                RunScript("$('#btnClose').hide();", True)
                RunScript("$('#divNewDoc').hide();", True)
                RunScript("$('.TitleDisplay').hide();", True)
                RunScript("$('#btnRefresh').hide();", True)
                DivRightCloseButton.Visible = False
            Else
                RunScript("$('#btnPrev').show();", True)
                RunScript("$('#btnSkip').show();", True)
                RunScript("$('#btnClose').hide();", True)
                DivRightCloseButton.Visible = False
            End If

            ' Popup=Y shows the right close button even when the branch above hid it.
            If Not IsNothing(Request("Popup")) Then
                If Request("Popup") = "Y" Then
                    DivRightCloseButton.Visible = True
                End If
            End If
            If Request("CallFrom") = "DS" Then
                RunScript("SetAlignment();$('.chkAllFilescls,.trFolder').hide(); ")
            End If
            'Select From Portal
            If IsPostBack = True Then
                ' In PB mode this runs during Load, before button handlers fire. Those handlers
                ' therefore see hidphyslno set to the first folder that matches PHYSlno.
                LoadPatFileSelection()
            End If


            If IsPostBack = True Then
                ' The folder highlight set on the client is lost on postback; it is restored from
                ' the item id kept in hidliId.
                RunScript("SetColor('" + hidliId.Value + "');")
            End If

        Catch ex As WebException
            Dim FunObj As New GenFunction
            FunObj.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Sends one file with FTP STOR, in passive binary mode and without keeping the connection
    ''' alive. It returns True on success. A WebException is logged and rethrown, so callers see
    ''' failure only as an exception.
    ''' </summary>
    Private Function UploadFile(ByVal SourceFile As String, ByVal FtpFileName As String, ByVal ftpUserName As String, ByVal ftpPassword As String) As Boolean
        Try
            Dim ftp As FtpWebRequest = DirectCast(FtpWebRequest.Create(FtpFileName), FtpWebRequest)
            ftp.Method = "STOR"
            ftp.Credentials = New NetworkCredential(ftpUserName, ftpPassword)
            ftp.UsePassive = True
            ftp.UseBinary = True
            ftp.KeepAlive = False

            'Read file contents to byte array.
            Dim byt() As Byte
            Using fs As New IO.FileStream(SourceFile, IO.FileMode.Open)
                ' The buffer is sized to the file length. A zero-byte file gives an empty array
                ' and a zero ContentLength.
                ReDim byt(CInt(fs.Length) - 1)
                fs.Read(byt, 0, fs.Length)
                fs.Flush()
                fs.Close()
            End Using

            ftp.ContentLength = byt.Length
            Using rs As IO.Stream = ftp.GetRequestStream()
                rs.Write(byt, 0, byt.Length)
            End Using

            ' Getting the response is what completes the transfer and gives the server's reply; it
            ' is closed straight away.
            Dim ftpresponse As FtpWebResponse = DirectCast(ftp.GetResponse(), FtpWebResponse)
            ftpresponse.Close()
            Return True
        Catch ex As WebException
            Dim FunObj As New GenFunction
            FunObj.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Moves one attachment to FTP and records it. The file comes from either the posted upload or
    ''' a scan already in the temp folder. The FTP folder is created if needed, the file is uploaded
    ''' under a timestamped name and the temp copy is deleted. The record is saved through the
    ''' discharge-summary or patient-file BLL. It returns False when the folder cannot be created,
    ''' the scan name is rejected, or any step throws (logged).
    ''' </summary>
    Private Function FileUpload(ByVal FileName As String, ByVal sFilePath As String, ByVal folderName As String, ByVal patientfolder As String) As Boolean
        Dim PtFileBll As New PatientFileBLL()
        Dim PtFiledto As New PatientFileDto()
        Dim DBFunctions As New ClassDbFunctions
        Dim DisDiagnosisBll As New DischargeDiagnosisBLL()
        Dim dtPatAge As New DataTable()
        Dim DS_BLL As New DischargeSummaryBLL()
        Dim dttbl As New DataTable()
        Dim GenF As New GenFunction
        Dim ipadmitdate As DateTime
        Dim ipdischdate As DateTime
        Dim documentDate As DateTime
        Dim ftpImageBasePath As String
        Dim ftpUserName As String
        Dim ftpPassword As String

        Try
            Dim objBLLSettings As New SettingsBLL()
            Dim objSettingsDto As HospitalSettingsDto = objBLLSettings.GetHospitalSettings()
            ' Slot 0 receives the base name and slot 1 the extension.
            Dim objNewfilename(2) As String   '2 Substring
            Dim dt As New DataTable
            ftpImageBasePath = ""
            ftpUserName = ""
            ftpPassword = ""
            ' FTP settings come first from the patient's scanned-file path row, whose path id is
            ' also stored on the record. Hospital settings are used when there is no row or the
            ' row's path is blank.
            dt = PtFileBll.GetScannedFilePath(Request("pt_no"))
            If dt.Rows.Count > 0 Then
                ftpImageBasePath = IIf(IsDBNull(dt.Rows(0)("SFC_FTPPATH")), "", dt.Rows(0)("SFC_FTPPATH"))
                ftpUserName = IIf(IsDBNull(dt.Rows(0)("SFC_FTPPATHUSNAME")), "", dt.Rows(0)("SFC_FTPPATHUSNAME"))
                ftpPassword = IIf(IsDBNull(dt.Rows(0)("SFC_FTPPATHPWD")), "", dt.Rows(0)("SFC_FTPPATHPWD"))
                PtFiledto.ftpFilePathID = CInt(IIf(IsDBNull(dt.Rows(0)("SFN_PATHID")), 0, dt.Rows(0)("SFN_PATHID")))
            Else
                ftpImageBasePath = objSettingsDto.FtpImagePath
                ftpUserName = objSettingsDto.FtpUserName
                ftpPassword = objSettingsDto.FtpPassword
            End If
            If ftpImageBasePath = "" Then
                'From hospitalsetting global admin
                ftpImageBasePath = objSettingsDto.FtpImagePath
                ftpUserName = objSettingsDto.FtpUserName
                ftpPassword = objSettingsDto.FtpPassword
            End If
            'Folder Create
            If FolderCreate(folderName, ftpUserName, ftpPassword, ftpImageBasePath, patientfolder) = True Then
                Dim iPos As Integer = FileName.LastIndexOf(".")
                ' The name is split only when a dot follows the first character. For example,
                ' "scan report.pdf" gives iPos 11, base "scan report" and extension "pdf"; ".pdf"
                ' is not split.
                If iPos > 0 Then
                    objNewfilename(0) = FileName.Substring(0, (iPos))
                    objNewfilename(1) = FileName.Substring(iPos + 1)
                End If
                ' Removes +, @, % and the pair ">?" from the base, then appends an underscore and
                ' a 12-hour ddMMyyyyhhmmss stamp. So "a+b.pdf" becomes "ab_" plus 14 digits plus
                ' ".pdf".
                Dim newfilename As String = If(objNewfilename(0), "").Replace("+", "").Replace("@", "").Replace("%", "").Replace(">?", "") + "_" + Date.Now.ToString("ddMMyyyyhhmmss")
                If objNewfilename.Length > 1 Then
                    newfilename += "." & objNewfilename(1)
                End If
                ' A scanned image is already in the temp folder under hidfileName. The name must
                ' resolve directly inside that folder before it is used. Its stored display name
                ' becomes Scan_<stamp>.png, which also makes the type check below see a png
                ' extension.
                If Not hidfileName.Value = "" Then
                    newfilename = hidfileName.Value
                    If Not IsFileInFolder(sFilePath, newfilename) Then
                        Return False
                    End If
                    FileName = "Scan_" + Date.Now.ToString("ddMMyyyyhhmmss") + ".png"
                Else
                    FileUpload1.SaveAs(sFilePath + newfilename)
                End If
                ' The remote path is the FTP base, then the folder path from btAdd, then the new
                ' file name. This runs after FolderCreate has made sure the folder exists.
                UploadFile(sFilePath + newfilename, ftpImageBasePath & "/" & folderName & "/" & newfilename, ftpUserName, ftpPassword)
                ' The size is read before the local temp copy is deleted.
                Dim fileLength As Long = New FileInfo(sFilePath + newfilename).Length
                File.Delete(sFilePath + newfilename)

                PtFiledto.IpNo = Request("IPNO")
                PtFiledto.DocCode = Request("DOCODE")
                ' The date is parsed again from the text box; btAdd has already rejected
                ' unparseable and future dates.
                DBFunctions.ConvertToDate(txtDocumentDate.Value, documentDate, "dd/MM/yyyy")
                PtFiledto.DocumentDate = documentDate
                PtFiledto.PtNo = Request("PT_NO")
                PtFiledto.PatientDescription = txtFileDescription.Value
                PtFiledto.PatientFileName = FileName
                Dim ImageTypes As String = ViewState("sImageTypes").ToString()
                Dim sImageList() As String = ImageTypes.Split(",")
                ' The upper-cased extension is compared with each entry of the image list. For
                ' example, with "JPG,PNG", "photo.jpg" matches and gives Image. "a.pdf" matches
                ' nothing, so FirstOrDefault is Nothing, which VB compares equal to "", giving
                ' Document.
                Dim sImageText = From type In sImageList Where type.Trim() = FileName.Substring(FileName.LastIndexOf(".") + 1).ToUpper().Trim() And type <> "" Select type
                If sImageText.FirstOrDefault = "" Then
                    PtFiledto.PatientFileType = "Document"
                Else
                    PtFiledto.PatientFileType = "Image"
                End If
                ' The byte count is turned into whole kilobytes with Math.Round's default to-even
                ' rounding. For example, 2560 bytes is 2.5 and is stored as 2.
                PtFiledto.PatientFileSize = Math.Round((Val(fileLength) / 1024), 0).ToString
                PtFiledto.UserCode = Session("UserCode")
                PtFiledto.VisitSlno = Request("VisitNo")
                PtFiledto.physlno = hidphyslno.Value
                PtFiledto.ftpFileName = newfilename
                If Request("CallFrom") = "DS" Then
                    dttbl = DisDiagnosisBll.GetIPadmissDischarge(Request("IPNo"))
                    If dttbl.Rows.Count > 0 Then
                        ' Admission and discharge times use a 12-hour pattern with AM/PM. When no
                        ' admission row exists, both dates stay at the DateTime default.
                        GenF.ConvertToDate(dttbl.Rows(0)("Admitdate"), ipadmitdate, "dd/MM/yyyy hh:mm:ss tt")
                        GenF.ConvertToDate(dttbl.Rows(0)("Ipd_disc"), ipdischdate, "dd/MM/yyyy hh:mm:ss tt")
                    End If
                    PtFiledto.ipddate = ipadmitdate
                    PtFiledto.IPD_disc = ipdischdate
                    dtPatAge = DisDiagnosisBll.GetPatAge(Request("pt_no"))
                    If dtPatAge.Rows.Count > 0 Then
                        PtFiledto.DayAge = CInt(dtPatAge.Rows(0)("PTN_DAYAGE"))
                        PtFiledto.MonthAge = CInt(dtPatAge.Rows(0)("PTN_MONTHAGE"))
                        PtFiledto.YearAge = CInt(dtPatAge.Rows(0)("PTN_YEARAGE"))
                    End If
                    PtFiledto.CvSlno = Request("CVSLNO")
                    PtFiledto.TrSlno = Request("TRSLNo")
                    ' Discharge-summary attachments are saved with the IP, CV and TR numbers; all
                    ' others go through the generic patient-file save.
                    DS_BLL.SaveDSPatientDetails(PtFiledto, Request("IPNO"), Request("CVSLNO"), Request("TRSLNo"))
                Else
                    PtFileBll.Save(PtFiledto)
                End If

                ' The form is reset so the next attachment starts empty. Clearing hidfileName
                ' makes the next add use a posted file unless a new scan is chosen.
                txtFileDescription.Value = String.Empty
                txtDocumentDate.Value = Date.Now().ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                hidfileName.Value = ""
            Else
                Return False
            End If
        Catch ex As Exception
            GenF.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Accepts a name only if it has no characters invalid in file names, which include path
    ''' separators, and its full path lies directly in folderPath, compared case-insensitively. For
    ''' example, "x.png" passes. ".." resolves to the parent folder, whose directory differs from
    ''' the base, so it fails. It is Shared so the static page method can use it too.
    ''' </summary>
    Private Shared Function IsFileInFolder(ByVal folderPath As String, ByVal fileName As String) As Boolean
        If String.IsNullOrEmpty(fileName) OrElse fileName.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
            Return False
        End If
        ' GetDirectoryName returns no trailing separator, so the base is trimmed the same way
        ' before the two are compared.
        Dim baseFull As String = Path.GetFullPath(folderPath).TrimEnd(Path.DirectorySeparatorChar)
        Dim fileFull As String = Path.GetFullPath(Path.Combine(folderPath, fileName))
        Dim fileDir As String = Path.GetDirectoryName(fileFull)
        If fileDir Is Nothing Then
            Return False
        End If
        Return String.Equals(fileDir.TrimEnd(Path.DirectorySeparatorChar), baseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    'Folder Create 
    Private Function FolderCreate(ByVal folder_name As String, ByVal userName As String, ByVal pass As String, ByVal ftpPath As String, ByVal patientfolder As String) As Boolean
        ' Sends MKD for ftpPath/folder_name and returns True when the server accepts it. On a 550
        ' reply saying the path cannot be found, it creates patientfolder and then retries
        ' folder_name, which handles one missing parent level. Trying to create patientfolder
        ' itself under a missing path returns False, which stops the recursion. A 550 reply
        ' without that text is taken as success. Any other failure is logged and still ends in
        ' True.
        Try
            Dim ftp As FtpWebRequest = DirectCast(WebRequest.Create(ftpPath & "/" & folder_name), FtpWebRequest)
            ftp.Credentials = New NetworkCredential(userName, pass)
            ftp.Method = "MKD"
            ftp.KeepAlive = False
            Dim CreateResponse As FtpWebResponse = DirectCast(ftp.GetResponse(), FtpWebResponse)
            CreateResponse.Close()
        Catch ex As WebException
            Dim CreateResponse As FtpWebResponse = DirectCast(ex.Response, FtpWebResponse)
            CreateResponse.Close()
            If CreateResponse.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable Then
                If InStr(CreateResponse.StatusDescription, "The system cannot find the path specified", CompareMethod.Binary) > 0 Then
                    If folder_name = patientfolder Then Return False
                    If FolderCreate(patientfolder, userName, pass, ftpPath, patientfolder) = True Then
                        If FolderCreate(folder_name, userName, pass, ftpPath, patientfolder) = True Then
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            End If
            CreateResponse.Close()
            Dim FunObj As New GenFunction
            FunObj.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try

        Return True
    End Function

    Private Function FolderExists(ByVal folder_name As String, ByVal userName As String, ByVal pass As String, ByVal ftpPath As String) As Boolean
        Try
            ' Lists the folder with NLST; any WebException, including one for a missing folder,
            ' makes the result False.
            Dim ftp As FtpWebRequest = DirectCast(WebRequest.Create(ftpPath & "/" & folder_name), FtpWebRequest)
            ftp.Credentials = New NetworkCredential(userName, pass)
            'Get the FTPWebReponse in methods
            ftp.Method = "NLST"
            ftp.KeepAlive = False
            Using res As FtpWebResponse = DirectCast(ftp.GetResponse(), FtpWebResponse)

            End Using
        Catch ex As WebException
            Return False
        End Try
        Return True
    End Function
    Private Function FolderExistsNEW(ByVal folder_name As String, ByVal userName As String, ByVal pass As String, ByVal ftpPath As String) As Boolean
        Try

        Catch ex As WebException
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Opens the attach panel with the combo set to the folder currently selected in the list,
    ''' clears the old error text and focuses the file picker.
    ''' </summary>
    Protected Sub btnNewDoc_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewDoc.ServerClick
        'add
        cmbFolder.SelectedValue = hidphyslno.Value
        divAttach.Visible = True
        spfile.InnerText = String.Empty
        FileUpload1.Focus()
    End Sub

    ''' <summary>
    ''' Hides the attach panel, shows the list panels again and asks the client to reload the file
    ''' list.
    ''' </summary>
    Protected Sub btCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancel.Click
        divAttach.Visible = False
        divprint.Visible = True
        divnRows.Visible = True
        DivContent1.Visible = True
        RunScript("LoadFile();", False)
    End Sub

    ''' <summary>
    ''' btnRefresh clicks this button from the client after rebinding the folders, so the file list
    ''' reloads in a second postback.
    ''' </summary>
    Protected Sub btFolderload_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFolderload.ServerClick
        divAttach.Visible = False
        RunScript("$('#tblFileList input[type=text]').hide();", False)
        DivContent1.Visible = True
        RunScript("LoadFile();", False)
    End Sub

    ''' <summary>
    ''' Handles Add. It resolves the target folder name, builds the FTP folder path, checks the date
    ''' and file type, then hands off to FileUpload. On success it rebinds the folder list with the
    ''' current folder highlighted; on failure it shows why. The Finally block runs even after the
    ''' early Exit Sub returns.
    ''' </summary>
    Protected Sub btAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Dim uploadedFileName As String
        Dim PhyFileBLL As New PhyFileBLL()
        Dim flag As Boolean
        Dim DBFunctions As ClassDbFunctions
        Dim SelectedDate As DateTime
        Dim dtcat As New DataTable
        Dim folderUrl As String
        ' Resolves to the same Documents\Temp folder, one level above the page, that
        ' GetScannedFile checks and FileUpload saves into.
        Dim sourceFolder As String = Server.MapPath(".") & "\..\Documents\Temp\"
        hidFolderName.Value = PhyFileBLL.GetPhyFolderName(CInt(hidphyslno.Value), "Y")
        Dim PatientFolder As String = ConfigurationManager.AppSettings("PatientFileFolder")
        ' A missing PatientFileFolder setting falls back to DischargeSummaryFiles/ or
        ' PatientDocs/, an empty one gives no prefix, and any other value gets a slash. For
        ' example, "Docs" with patient 123 and folder "Lab" gives "Docs/123/Lab/". For DS it gives
        ' "Docs/123/DISCHARGE SUMMARY/".
        If Request("CallFrom") = "DS" Then
            If IsNothing(PatientFolder) Then
                PatientFolder = "DischargeSummaryFiles/"
            Else
                If String.IsNullOrEmpty(PatientFolder) Then
                    PatientFolder = ""
                Else
                    PatientFolder = PatientFolder + "/"
                End If
            End If
            folderUrl = PatientFolder + Request("PT_NO") + "/DISCHARGE SUMMARY/"
        Else
            If IsNothing(PatientFolder) Then
                PatientFolder = "PatientDocs/"
            Else
                If String.IsNullOrEmpty(PatientFolder) Then
                    PatientFolder = ""
                Else
                    PatientFolder = PatientFolder + "/"
                End If
            End If
            folderUrl = PatientFolder + Request("PT_NO") + "/" + hidFolderName.Value.Trim + "/"

        End If

        DBFunctions = New ClassDbFunctions
        Try
            ' A scan name in hidfileName counts as a file even when nothing was posted.
            If Not hidfileName.Value = "" Then
                flag = True
            Else
                flag = FileUpload1.HasFile
            End If

            If flag = True Then
                If DBFunctions.ConvertToDate(txtDocumentDate.Value, SelectedDate, "dd/MM/yyyy") = False Then
                    RunScript("ShowError('Warning','Document date is not valid');", False)
                    Exit Sub
                End If
                ' Only dates after today are refused; today itself is allowed.
                If SelectedDate > Date.Now.Date Then
                    RunScript("ShowError('Warning',' Document date cannot be a future date. ');", False)
                    Exit Sub
                End If
                If FileUpload1.HasFile = True Then


                    uploadedFileName = FileUpload1.FileName
                    Dim allowTypes As String = ViewState("sFileTypes").ToString()
                    Dim aryType() As String = allowTypes.Split(",")
                    ' Only posted files get the extension check. For example, "notes.exe" against
                    ' "PDF,JPG" finds no match and is rejected; scanned images skip this check.
                    Dim typeFound = From type In aryType Where type.Trim() = uploadedFileName.Substring(uploadedFileName.LastIndexOf(".") + 1).ToUpper().Trim() And type <> "" Select type
                    If typeFound.FirstOrDefault = "" Then
                        RunScript("ShowError('Warning','Uploaded file type is not allowed');", False)
                        Exit Sub
                    End If
                Else
                    If hidfileName.Value = "" Then
                        Exit Sub
                    End If
                End If

                ' For a scan, FileUpload1.FileName is empty; FileUpload replaces it with the Scan_
                ' name. The last argument is the patient's own folder, which FolderCreate uses
                ' when the category folder's parent is missing.
                If FileUpload(FileUpload1.FileName, sourceFolder, folderUrl, PatientFolder + Request("PT_NO") + "/") = True Then

                    divAttach.Visible = False

                    spfile.InnerText = ""

                    ' The folder list is rebound unfiltered with the non-report flag, and the item
                    ' whose hidden serial matches hidphyslno is marked ActiveList.
                    dtcat = PhyFileBLL.GetPhyFileCategory("Y", Request("PT_NO"), 0, True, False, "")
                    rptFileName.DataSource = dtcat
                    rptFileName.DataBind()

                    For iCnt As Integer = 0 To rptFileName.Items.Count - 1
                        Dim uname As HtmlInputHidden = DirectCast(rptFileName.Items(iCnt).FindControl("hidslno"), HtmlInputHidden)
                        Dim lblname As HtmlControl = DirectCast(rptFileName.Items(iCnt).FindControl("liName"), HtmlControl)
                        If uname.Value.Trim = hidphyslno.Value.Trim Then
                            lblname.Attributes.Add("class", "ActiveList")
                        End If
                    Next

                    divprint.Visible = True
                    divnRows.Visible = True
                    DivContent1.Visible = True

                    RunScript("LoadFile();ShowError('Info','Attachment added');", False)
                Else
                    ' A posted name means the upload itself failed; no name means a scan was
                    ' expected but not found.
                    If FileUpload1.FileName <> "" Then
                        spfile.InnerText = "File cannot be uploaded."
                    Else
                        spfile.InnerText = "Please attach a file."
                    End If
                    DivContent1.Visible = False
                End If
            Else
                FileUpload1.Focus()
                For iCnt As Integer = 0 To rptFileName.Items.Count - 1
                    Dim uname As HtmlInputHidden = DirectCast(rptFileName.Items(iCnt).FindControl("hidslno"), HtmlInputHidden)
                    Dim lblname As HtmlControl = DirectCast(rptFileName.Items(iCnt).FindControl("liName"), HtmlControl)
                    If uname.Value.Trim = hidphyslno.Value.Trim Then
                        lblname.Attributes.Add("class", "ActiveList")
                    End If
                Next
                RunScript("ShowError('Warning','File cannot be blank');", False)
                Exit Sub
            End If

        Catch ex As Exception
            Dim FunObj As New GenFunction
            FunObj.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to upload attachment.');", False)
        Finally

            ' The client re-enables Add and the PB folder filter is reapplied on every exit path,
            ' including validation failures.
            RunScript("$('#btAdd').removeAttr('disabled');", False)
            LoadPatFileSelection()
        End Try

    End Sub

    'RunScript Function Here
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)

        ' When asked, the script is wrapped in a jQuery ready handler. The key joins a
        ' seconds-level timestamp with a random value, so several scripts registered in one
        ' request get separate keys and are not dropped as duplicates.
        If addScriptTag Then
            Script = "$(document).ready(function() {   " + Script + "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), Date.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)

    End Sub

    'Procedure Here
    Private Sub LoadPatFiles()
        ' Rebinds only the repeater, always with the non-report category list. Only the PB PHYSlno
        ' filter is applied here, not the PP portal folders.
        Dim DTphyLoad As New DataTable
        Dim PhyFileBLL As New PhyFileBLL()
        'get cat
        DTphyLoad = PhyFileBLL.GetPhyFileCategory("Y", Request("PT_NO"), 0, True, False, "")

        'For Patient Selection
        If Not IsNothing(Request("CallFrom")) Then
            If Request("CallFrom") = "PB" Then
                If Not IsNothing(Request("PHYSlno")) Then
                    If Request("PHYSlno").Trim.Length > 0 Then
                        Dim PHYSlno = Request("PHYSlno") : Dim PortalFolderSelect = DTphyLoad.Select("[SlNo] IN (" & PHYSlno & ")")
                        If PortalFolderSelect.Count > 0 Then
                            DTphyLoad = PortalFolderSelect.CopyToDataTable()
                        End If
                    End If
                End If
            End If
        End If

        rptFileName.DataSource = DTphyLoad
        rptFileName.DataBind()

    End Sub

    Protected Sub btnRefresh_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.ServerClick
        ' Rebinds the folder items, then triggers btFolderload on the client so the files reload
        ' in a further postback.
        LoadPatFiles()
        RunScript("$('#btFolderload').click();")
        If Request("CallFrom") = "DS" Then
            RunScript("SetAlignment();")
        End If
    End Sub


    'Patient Selection
    Private Sub LoadPatFileSelection()
        ' Applies only to PB callers with a non-blank PHYSlno. It fetches folders with the Report
        ' flag, keeps those listed, rebinds the repeater and makes the first match the current
        ' folder. With no match, the repeater and hidden fields are left unchanged.
        If Request("CallFrom") = "PB" Then
            If Not IsNothing(Request("PHYSlno")) Then
                If Request("PHYSlno").Trim.Length > 0 Then
                    Dim PHYSlno = Request("PHYSlno")
                    Dim PortalFolderSelect() As DataRow
                    Dim dtFolderList As New DataTable
                    Dim ObjPhyFile As New PhyFileBLL

                    If Request("Type") = "Report" Then
                        dtFolderList = ObjPhyFile.GetPhyFileCategory("Y", Request("PT_NO"), 0, True, True, "")
                        RunScript("$('#divNewDoc,#btnRefresh').hide();$('.TitleDisplay').html('Procedure Results'); $('#tblFileList_filter').addClass('ClsReport');", True)
                    Else
                        dtFolderList = ObjPhyFile.GetPhyFileCategory("Y", Request("PT_NO"), 0, True, False, "")
                    End If

                    PortalFolderSelect = dtFolderList.Select("[SlNo] IN (" + PHYSlno + ")")
                    If PortalFolderSelect.Count > 0 Then
                        dtFolderList = PortalFolderSelect.CopyToDataTable()
                        rptFileName.DataSource = dtFolderList
                        rptFileName.DataBind()
                        hidphyslno.Value = dtFolderList.Rows(0)("slno").ToString.Trim
                        hidFolderName.Value = dtFolderList.Rows(0)("Name").ToString.Trim
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Page method called from client script with a "filename" key. It returns the name with ".png"
    ''' only when that file lies directly in the temp folder and exists, otherwise "". A missing key
    ''' or any other error also gives "". FileUpload checks any hidfileName value with the same
    ''' IsFileInFolder test.
    ''' </summary>
    <WebMethod()>
    Public Shared Function GetScannedFile(ByVal paramData As Dictionary(Of String, String)) As String
        Try
            Dim tempFolder As String = HttpContext.Current.Server.MapPath("..") & "\Documents\Temp\"
            If Not IsFileInFolder(tempFolder, paramData("filename") & ".png") Then
                Return ""
            End If
            If My.Computer.FileSystem.FileExists(tempFolder & paramData("filename") & ".png") Then
                Return paramData("filename") & ".png"
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Protected Sub cmbFolder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFolder.SelectedIndexChanged
        Try

            ' The combo choice becomes the upload target, both by serial number and by folder
            ' name.
            hidphyslno.Value = cmbFolder.SelectedValue
            hidFolderName.Value = cmbFolder.SelectedItem.Text

            Dim uname As HtmlInputHidden
            Dim lblname As HtmlControl
            ' Finds the repeater item whose hidden serial matches the chosen folder and keeps its
            ' client id, so SetColor can highlight it. With no match, hidliId keeps its previous
            ' value.
            For iCnt As Integer = 0 To rptFileName.Items.Count - 1
                uname = DirectCast(rptFileName.Items(iCnt).FindControl("hidslno"), HtmlInputHidden)
                lblname = DirectCast(rptFileName.Items(iCnt).FindControl("liName"), HtmlControl)
                If uname.Value.Trim = hidphyslno.Value.Trim Then
                    hidliId.Value = lblname.ClientID
                End If
            Next

            ' Page_Load has already registered SetColor with the old id during this postback; this
            ' second call comes after it with the new id.
            RunScript("SetColor('" + hidliId.Value + "');")

        Catch ex As Exception
            Dim FunObj As New GenFunction
            FunObj.AddToLogFile(
                "Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & _
                HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
End Class
