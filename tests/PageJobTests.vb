Imports System.Text.RegularExpressions

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'One test for each job of the page, driven as a browser drives it
Public Class PageJobTests
    ''' <summary>
    ''' Uses the invariant culture so the text matches the page's dd/MM/yyyy date on any machine
    ''' culture. It is computed once, when the class is first used.
    ''' </summary>
    Private Shared ReadOnly Today As String = Date.Now.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)

    ''' <summary>
    ''' Takes alternating name and value arguments. For example, Fields("a","1","b","2") gives {a:1,
    ''' b:2}. A repeated name keeps its last value, and an odd count throws when reading the missing
    ''' last value.
    ''' </summary>
    Friend Shared Function Fields(ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        For i = 0 To pairs.Length - 1 Step 2
            result(pairs(i)) = pairs(i + 1)
        Next
        Return result
    End Function

    'Opens the attach form in the folder and saves the file through it
    Friend Shared Function SaveFile(ByVal page As PageSession, ByVal folder As Integer, ByVal fileName As String, ByVal content As String,
                                    Optional ByVal description As String = "", Optional ByVal documentDate As String = Nothing) As String
        ' The upload control exists only after New Document has been pressed, so the attach form
        ' is opened in the folder before btAdd is posted.
        page.PostBack("btnNewDoc", Fields("hidphyslno", folder.ToString()))
        ' The date defaults to today. cmbFolder picks the folder the file is saved in, and the
        ' result of the btAdd postback is returned.
        Return page.PostBack("btAdd", Fields("txtFileDescription", description, "txtDocumentDate", If(documentDate, Today), "cmbFolder", folder.ToString()),
                             fileName, Text.Encoding.UTF8.GetBytes(content))
    End Function

    <Fact>
    Public Sub OpenThePageForAPatient()
        Dim ptNo = PageSession.NewPatientNo()
        ' Puts one file straight into folder 2, so only that folder shows a count. Folders holding
        ' none of the patient's files show their bare name.
        PageSession.Query("INSERT INTO PATIENT_FILE (PFC_PTNO, PFN_PHYSLNO, PFD_DOCUMENTDATE, PFC_FILENAME, PFC_FTPFILENAME, PFC_FILETYPE) VALUES (@p0, 2, now(), 'x.pdf', 'x.pdf', 'Document')", ptNo)
        Dim page As New PageSession()
        page.Open("PT_NO=" & ptNo)
        ' Folders appear in folder-number order: 1 is Lab Reports, 2 is Radiology and 3 is Consent
        ' Forms.
        Assert.Equal({"LabReports", "Radiology(1)", "ConsentForms"}, page.Folders())
        ' The first folder is the current one when the page opens.
        Assert.Equal("1", page.Value("hidphyslno"))
        Assert.Contains("LoadPatFiles();", page.Scripts())

        ' A session with no user code is expected to be turned away to the sign-in form.
        Dim anonymous As New PageSession("")
        anonymous.Open("PT_NO=" & ptNo)
        Assert.Contains("<h1>Sign in</h1>", anonymous.Html)
        ' The sign-in post stores DOC02 in the session and redirects to ReturnUrl. That brings
        ' this same session back to the patient's attachment page.
        anonymous.Send(New HttpRequestMessage(HttpMethod.Post, PageSession.Site & "/Login.aspx?ReturnUrl=" & Uri.EscapeDataString("/EMR/PatientFileAttachment.aspx?PT_NO=" & ptNo)) With {
                       .Content = New FormUrlEncodedContent({New KeyValuePair(Of String, String)("UserCode", "DOC02")})})
        Assert.Equal({"LabReports", "Radiology(1)", "ConsentForms"}, anonymous.Folders())
    End Sub

    <Fact>
    Public Sub SaveAFile()
        Dim ptNo = PageSession.NewPatientNo()
        ' The session user and the DoCode in the query are both DOC07, so PFC_USERCODE is expected
        ' to hold that code.
        Dim page As New PageSession("DOC07")
        page.Open("PT_NO=" & ptNo & "&VisitNo=V12&IpNo=IP9&DoCode=DOC07")
        ' Saves 3000 bytes into folder 2, with a description and a typed document date.
        SaveFile(page, 2, "chest x-ray.pdf", New String("x"c, 3000), "Chest PA view", "01/12/2026")
        Assert.Contains("ShowError('Info','Attachment added')", page.Html)
        Assert.Contains("Radiology(1)", page.Folders())
        Dim row = PageSession.Query("SELECT * FROM PATIENT_FILE WHERE PFC_PTNO = @p0", ptNo).Rows.Cast(Of DataRow).Single()
        ' The typed date is read day first, so its first field becomes the day of the stored date.
        Assert.Equal(New Date(2026, 12, 1), row("PFD_DOCUMENTDATE"))
        Assert.Equal("Chest PA view", row("PFC_DESCRIPTION"))
        Assert.Equal("chest x-ray.pdf", row("PFC_FILENAME"))
        ' A pdf is recorded as Document. Image extensions are recorded as Image.
        Assert.Equal("Document", row("PFC_FILETYPE"))
        ' The recorded size is the KB text "3", while the stored file keeps all 3000 bytes.
        Assert.Equal("3", row("PFC_FILESIZE"))
        Assert.Equal("DOC07", row("PFC_USERCODE"))
        Assert.Equal(2, row("PFN_PHYSLNO"))
        ' The VisitNo query value is the one that lands in PFC_VISITSLNO.
        Assert.Equal("V12", row("PFC_VISITSLNO"))
        ' The stored name is the uploaded base name, then an underscore and fourteen digits, then
        ' the original extension.
        Assert.Matches("^chest x-ray_\d{14}\.pdf$", row("PFC_FTPFILENAME").ToString())
        ' Patient files are kept under PatientDocs, then the patient number, then the folder's
        ' display name.
        Dim stored = Path.Combine(PageSession.Root, ".run", "ftp", "PatientDocs", ptNo, "Radiology", row("PFC_FTPFILENAME").ToString())
        Assert.Equal(3000, New FileInfo(stored).Length)
    End Sub

    'Opens the page from the sample admission's discharge summary with a new transaction number, which it returns
    Private Shared Function OpenForTheDischargeSummary(ByVal page As PageSession) As String
        ' NewPatientNo is used only as a fresh unique value, so each run gets its own transaction
        ' number.
        Dim trSlno = PageSession.NewPatientNo()
        ' Opens for the sample admission IP0001 of PT0001, for doctor DOC01, with the CVSLNO
        ' given.
        page.Open("PT_NO=PT0001&CallFrom=DS&IpNo=IP0001&DoCode=DOC01&TrSlno=" & trSlno & "&CVSLNO=CV0001")
        Return trSlno
    End Function

    <Fact>
    Public Sub TheOpeningModes()
        Dim ptNo = PageSession.NewPatientNo()
        Dim page As New PageSession()
        ' Report mode narrows the list to report folders and changes the title.
        page.Open("PT_NO=" & ptNo & "&Type=Report")
        Assert.Equal({"ProcedureResults"}, page.Folders())
        Assert.Contains("$('.TitleDisplay').html('Procedure Results')", page.Scripts())
        ' Portal mode is expected to narrow the list to folders 1 and 3.
        page.Open("PT_NO=" & ptNo & "&CallFrom=PP")
        Assert.Equal({"LabReports", "ConsentForms"}, page.Folders())
        ' A PHYSlno list limits the folders to those numbers, and the first one in the list
        ' becomes current.
        page.Open("PT_NO=" & ptNo & "&CallFrom=PB&PHYSlno=2,3")
        Assert.Equal({"Radiology", "ConsentForms"}, page.Folders())
        Assert.Equal("2", page.Value("hidphyslno"))
        ' The restriction must survive a refresh postback.
        page.PostBack("btnRefresh")
        Assert.Equal({"Radiology", "ConsentForms"}, page.Folders())

        Dim trSlno = OpenForTheDischargeSummary(page)
        ' Opening in summary mode is expected to have written the transaction number onto the
        ' admission's summary row. This query finds that row.
        Dim dsSlno = PageSession.Query("SELECT DSN_SLNO FROM DISCHARGE_SUMMARY WHERE DSC_TRSLNO = @p0", trSlno).Rows(0)(0).ToString()
        Assert.Equal(dsSlno, page.Value("hidDsSlno"))
        Assert.Contains("SetAlignment();", page.Scripts())
    End Sub

    <Fact>
    Public Sub NewDocumentOpensTheAttachFormInTheCurrentFolder()
        Dim page As New PageSession()
        page.Open("PT_NO=" & PageSession.NewPatientNo())
        Assert.DoesNotContain("id=""FileUpload1""", page.Html)
        page.PostBack("btnNewDoc", Fields("hidphyslno", "3"))
        Assert.Contains("<option selected=""selected"" value=""3"">Consent Forms</option>", page.Html)
        Assert.Contains("id=""FileUpload1""", page.Html)
        Assert.Contains("Allowed File Types are <b>pdf,doc,docx,txt,jpg,jpeg,png,gif,bmp</b>", page.Html)
        Assert.Contains("Allowed File Size is <b>4 Mb </b>", page.Html)
        Assert.Equal(Today, page.Value("txtDocumentDate"))
    End Sub

    <Fact>
    Public Sub SaveInDischargeSummaryMode()
        Dim page As New PageSession()
        Dim trSlno = OpenForTheDischargeSummary(page)
        ' Saved in folder 1, but in summary mode the row is tied to the summary rather than to the
        ' folder list.
        SaveFile(page, 1, "summary.pdf", "discharge letter", "Discharge letter")
        Assert.Contains("ShowError('Info','Attachment added')", page.Html)
        Dim row = PageSession.Query("SELECT * FROM PATIENT_FILE WHERE PFC_TRSLNO = @p0", trSlno).Rows.Cast(Of DataRow).Single()
        Assert.Equal(CInt(page.Value("hidDsSlno")), row("PFN_DSSLNO"))
        Assert.Equal("CV0001", row("PFC_CVSLNO"))
        ' The admission's times and the patient's ages are copied onto the row only because it
        ' belongs to a summary.
        Assert.Equal(New Date(2026, 11, 2, 9, 15, 0), row("PFD_ADMITDATE"))
        Assert.Equal(New Date(2026, 11, 9, 16, 40, 0), row("PFD_DISCHARGEDATE"))
        Assert.Equal({12, 4, 56}, {row("PFN_DAYAGE"), row("PFN_MONTHAGE"), row("PFN_YEARAGE")})
        ' Summary files are kept under DischargeSummaryFiles, then the patient, then "DISCHARGE
        ' SUMMARY", not under PatientDocs.
        Assert.True(File.Exists(Path.Combine(PageSession.Root, ".run", "ftp", "DischargeSummaryFiles", "PT0001", "DISCHARGE SUMMARY", row("PFC_FTPFILENAME").ToString())))
        Assert.Contains("summary.pdf", page.Get("/EMR/PatientFileList.axd?PT_NO=PT0001&physlno=1&CallFrom=DS&dsslno=" & page.Value("hidDsSlno")))
        ' The folder list asks for rows with no summary, so this file is absent. The angle
        ' brackets match only a cell whose whole text is the name.
        Assert.DoesNotContain(">summary.pdf<", page.Get("/EMR/PatientFileList.axd?PT_NO=PT0001&physlno=1&CallFrom="))
    End Sub

    Private Shared Function GetScannedFile(ByVal page As PageSession, ByVal name As String) As String
        ' Posts the JSON body that the page method expects, with the file name inside paramData.
        page.Send(New HttpRequestMessage(HttpMethod.Post, PageSession.Site & "/EMR/PatientFileAttachment.aspx/GetScannedFile") With {
                  .Content = New StringContent("{""paramData"":{""filename"":""" & name & """}}", Text.Encoding.UTF8, "application/json")})
        ' The JSON reply carries the result in its "d" property. A failed match also yields "",
        ' the same as an empty result.
        Return Regex.Match(page.Html, """d"":""([^""]*)""").Groups(1).Value
    End Function

    <Fact>
    Public Sub SaveAScan()
        ' Prefixes a fresh unique number so the scan name collides with no earlier run.
        Dim ptNo = PageSession.NewPatientNo(), name = "S" & PageSession.NewPatientNo()
        Dim page As New PageSession()
        Dim form = page.Open("PT_NO=" & ptNo)
        ' No scan exists yet, so the lookup returns "".
        Assert.Equal("", GetScannedFile(page, name))
        ' Produces the scanned image under the given name and waits for it before the lookup.
        Using scanner = Diagnostics.Process.Start("/usr/bin/python3", Path.Combine(PageSession.Root, "stubs", "scanner.py") & " " & name)
            scanner.WaitForExit()
        End Using
        Dim tempFile = Path.Combine(PageSession.Root, "src", "Documents", "Temp", name & ".png")
        Assert.Equal(name & ".png", GetScannedFile(page, name))
        ' A name carrying a directory part is expected to be refused with "".
        Assert.Equal("", GetScannedFile(page, "../Temp/" & name))

        ' The JSON calls replaced page.Html, so the page from opening is restored before posting
        ' back from it.
        page.Html = form
        page.PostBack("btnNewDoc", Fields("hidphyslno", "2"))
        ' hidfileName carries the scan in place of an uploaded file.
        page.PostBack("btAdd", Fields("hidfileName", name & ".png", "cmbFolder", "2"))
        Assert.Contains("ShowError('Info','Attachment added')", page.Html)
        Dim row = PageSession.Query("SELECT * FROM PATIENT_FILE WHERE PFC_PTNO = @p0", ptNo).Rows.Cast(Of DataRow).Single()
        ' The recorded name is "Scan_" plus fourteen digits. The stored name keeps the scan's own
        ' name.
        Assert.Matches("^Scan_\d{14}\.png$", row("PFC_FILENAME").ToString())
        Assert.Equal(name & ".png", row("PFC_FTPFILENAME"))
        Assert.Equal("Image", row("PFC_FILETYPE"))
        Assert.True(File.Exists(Path.Combine(PageSession.Root, ".run", "ftp", "PatientDocs", ptNo, "Radiology", name & ".png")))
        ' Saving moves the scan out of Temp, so it must no longer be there.
        Assert.False(File.Exists(tempFile))
    End Sub

    <Fact>
    Public Sub CancelOpenAFolderRefreshAndChangeTheFolder()
        Dim page As New PageSession()
        page.Open("PT_NO=" & PageSession.NewPatientNo())
        page.PostBack("btnNewDoc", Fields("hidphyslno", "1"))
        ' Cancel closes the attach form and reloads the list.
        page.PostBack("btCancel")
        Assert.DoesNotContain("id=""FileUpload1""", page.Html)
        Assert.Contains("LoadFile();", page.Scripts())

        ' Takes the element id of the Consent Forms entry from the folder list, so the highlight
        ' call can be checked against it.
        Dim consentFormsLi = Regex.Match(page.Html, "<li id=""([^""]*)""[^>]*><a>\s*Consent Forms").Groups(1).Value
        ' Opening a folder posts its number and list id together.
        page.PostBack("btFolderload", Fields("hidphyslno", "3", "hidliId", consentFormsLi))
        Assert.Equal("3", page.Value("hidphyslno"))
        Assert.Contains("LoadFile();", page.Scripts())
        Assert.Contains("SetColor('" & consentFormsLi & "');", page.Scripts())

        page.PostBack("btnRefresh")
        ' Refresh re-opens the current folder by clicking btFolderload on the client.
        Assert.Contains("$('#btFolderload').click();", page.Scripts())

        page.PostBack("btnNewDoc", Fields("hidphyslno", "1"))
        ' Changing the folder in the attach form also switches the current folder, its name and
        ' its highlight.
        page.PostBack("cmbFolder", Fields("cmbFolder", "3"))
        Assert.Equal("3", page.Value("hidphyslno"))
        Assert.Equal("Consent Forms", page.Value("hidFolderName"))
        Assert.Contains("SetColor('" & consentFormsLi & "');", page.Scripts())
    End Sub

    <Fact>
    Public Sub TheFolderFileListShowsOnlyThatFoldersFiles()
        Dim ptNo = PageSession.NewPatientNo()
        Dim page As New PageSession()
        page.Open("PT_NO=" & ptNo)
        ' Two files go into two different folders, so the list for folder 1 can be checked for
        ' leaking the other.
        SaveFile(page, 1, "haemogram.txt", "A", "Haemogram", "02/12/2026")
        SaveFile(page, 2, "ultrasound.txt", "B", "Abdomen")
        Dim list = page.Get("/EMR/PatientFileList.axd?PT_NO=" & ptNo & "&physlno=1&Type=&CallFrom=")
        Assert.Contains("<td>haemogram.txt</td><td>02/12/2026</td><td>Haemogram</td><td>Document</td>", list)
        Assert.DoesNotContain("ultrasound", list)
        ' An empty folder gets the single message row.
        Assert.Contains("No files in this folder.", page.Get("/EMR/PatientFileList.axd?PT_NO=" & ptNo & "&physlno=3&Type=&CallFrom="))
        ' The list handler itself turns away a session with no user.
        Assert.Contains("<h1>Sign in</h1>", New PageSession("").Get("/EMR/PatientFileList.axd?PT_NO=" & ptNo & "&physlno=1&Type=&CallFrom="))
    End Sub

    <Fact>
    Public Sub TheMarkupSitsAtTheDesignersOffsets()
        Dim page As New PageSession()
        ' Popup and PrNotes mode, chosen so the query values show up as literals inside the page's
        ' script.
        page.Open("PT_NO=PT0001&Popup=Y&CallFrom=PrNotes")
        page.PostBack("btnNewDoc", Fields("hidphyslno", "1"))
        ' Each pattern pins a stretch of the rendered markup in order: script literals, head and
        ' body, toolbar, list, attach form and footer. Whitespace between tags is allowed to vary.
        For Each expected In {
            "^<!DOCTYPE html>", "\$\(document\)\.ready\(function \(\) \{\s*if \('Y' == ""C""\)", "if \('PrNotes' == ""PP""\)",
            "function IsFromPatientNotes\(\) \{\s*return 'PrNotes' == 'PrNotes';", "function IsPopup\(\) \{\s*return 'Y' == 'Y';",
            "load\('PatientFileList.axd\?PT_NO=' \+ 'PT0001' \+ '&physlno=' \+ phySlno \+ '&Type=' \+ '' \+ '&CallFrom=' \+ 'PrNotes' \+ '&dsslno=' \+",
            "</style>\s*</head>\s*<body>\s*<form ", "id=""btnDialogClose""[^>]*/>\s*</div>\s*<div class=""TitleDisplay"">",
            "<div id=""divFileCategoryList""[\s\S]*?</ul>\s*</div>\s*</div>\s*</td>\s*<td class=""tdContent"">\s*<div id=""divToolbar"">\s*<div id=""divNewDoc""[^>]*>\s*<span class=""NewIcon"">",
            "New\s*</div>\s*<input[^>]*id=""btnRefresh""[^>]*/>\s*</div>\s*<div id=""divFiles"">\s*<div id=""divnRows""[^>]*>\s*<label for=""ddlnRows"">",
            "</select>\s*<div id=""divprint""", "<div id=""divAttach""[^>]*>\s*<table class=""tblAttach"">", "<span id=""spfile""[^>]*></span>\s*<input type=""button"" id=""btnScan""",
            "id=""txtDocumentDate""[^>]*/>\s*</td>\s*</tr>\s*<tr class=""trFolder"">", "</select>\s*</td>\s*</tr>\s*<tr>\s*<td class=""tdLabel"">\s*Description",
            "</textarea>\s*</td>\s*</tr>\s*<tr>\s*<td colspan=""2"">\s*<span id=""lblAllowedTypes""",
            "id=""btCancel""[^>]*/>\s*</td>\s*</tr>\s*</table>\s*</div>\s*</div>\s*</div>\s*</td>\s*</tr>\s*</table>\s*<div id=""divFooterTools"">"}
            Assert.Matches(expected, page.Html)
        Next
    End Sub
End Class
