'The rules and error paths that the page's jobs rest on
Public Class PageRuleTests

    ''' <summary>
    ''' Opens the patient's page and the attach form in folder 1, ready for btAdd.
    ''' </summary>
    Private Shared Function OpenAttachForm(ByVal ptNo As String) As PageSession
        Dim page As New PageSession()
        page.Open("PT_NO=" & ptNo)
        page.PostBack("btnNewDoc", PageJobTests.Fields("hidphyslno", "1"))
        Return page
    End Function

    ''' <summary>
    ''' Returns every file row of the patient, so an empty array means no save happened.
    ''' </summary>
    Private Shared Function Saved(ByVal ptNo As String) As DataRow()
        Return PageSession.Query("SELECT * FROM PATIENT_FILE WHERE PFC_PTNO = @p0", ptNo).Rows.Cast(Of DataRow).ToArray()
    End Function

    <Fact>
    Public Sub ASaveIsRefusedWithoutAFileAValidPastDateOrAnAllowedType()
        Dim ptNo = PageSession.NewPatientNo()
        Dim page = OpenAttachForm(ptNo)
        Dim form = page.Html
        page.PostBack("btAdd")
        ' Posting with no file must be refused before any other check.
        Assert.Contains("ShowError('Warning','File cannot be blank')", page.Scripts())
        ' None of these fits dd/MM/yyyy read exactly: the first is year first, the second lacks a
        ' leading zero, and the third is a day the month does not have.
        For Each invalidDate In {"2026-12-01", "1/12/2026", "31/11/2026"}
            ' Each refusal starts again from the freshly opened form, not from the warning
            ' response.
            page.Html = form
            page.PostBack("btAdd", PageJobTests.Fields("txtDocumentDate", invalidDate), "a.txt", Text.Encoding.UTF8.GetBytes("a"))
            Assert.Contains("ShowError('Warning','Document date is not valid')", page.Scripts())
        Next
        page.Html = form
        ' Tomorrow's date is valid in form but lies in the future.
        page.PostBack("btAdd", PageJobTests.Fields("txtDocumentDate", Date.Now.AddDays(1).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)), "a.txt", Text.Encoding.UTF8.GetBytes("a"))
        Assert.Contains("ShowError('Warning',' Document date cannot be a future date. ')", page.Scripts())
        page.Html = form
        ' The extension alone decides the type here, and exe is not among the allowed types.
        page.PostBack("btAdd", Nothing, "setup.exe", Text.Encoding.UTF8.GetBytes("MZ"))
        Assert.Contains("ShowError('Warning','Uploaded file type is not allowed')", page.Scripts())
        Assert.Empty(Saved(ptNo))
    End Sub

    <Fact>
    Public Sub AnFtpStoreThatRefusesOrLacksItsDocumentsFolderFailsTheSaveAndIsLogged()
        ' One store copies store 1 with a wrong password. The other points at a subfolder that
        ' does not exist.
        For Each store In {"SFC_FTPPATH, SFC_FTPPATHUSNAME, 'wrong'", "SFC_FTPPATH || '/Missing', SFC_FTPPATHUSNAME, SFC_FTPPATHPWD"}
            Dim ptNo = PageSession.NewPatientNo()
            ' Clones store 1 under the next id and creates a patient assigned to that new store.
            PageSession.Query("INSERT INTO SCANNED_FILEPATH SELECT (SELECT MAX(SFN_PATHID) + 1 FROM SCANNED_FILEPATH), " & store & " FROM SCANNED_FILEPATH WHERE SFN_PATHID = 1;" &
                              "INSERT INTO PATIENT (PTC_PTNO, PTC_NAME, PTN_PATHID) SELECT @p0, 'Refused', MAX(SFN_PATHID) FROM SCANNED_FILEPATH", ptNo)
            Dim page = OpenAttachForm(ptNo)
            page.PostBack("btAdd", Nothing, ptNo & ".txt", Text.Encoding.UTF8.GetBytes("a"))
            Assert.Contains("File cannot be uploaded.", page.Html)
            Assert.Empty(Saved(ptNo))
            Dim log = File.ReadAllText(Path.Combine(PageSession.Root, "src", "App_Data", "ErrorLog.txt"))
            ' (?s) lets the pattern span lines, since the file name with ptNo may sit in the
            ' exception text below the method line.
            Assert.Matches("(?s)Method : UploadFile .*" & ptNo, log)
        Next
    End Sub

    <Fact>
    Public Sub ThePatientsOwnFtpStoreIsUsedBeforeTheHospitals()
        ' PT0002 is assigned its own store, id 1, which maps under OwnStore.
        Dim page = OpenAttachForm("PT0002")
        Dim fileName = PageSession.NewPatientNo() & ".txt"
        page.PostBack("btAdd", Nothing, fileName, Text.Encoding.UTF8.GetBytes("own store"))
        ' Picks the row by its unique file name, because PT0002 also holds rows from other tests.
        Dim row = Saved("PT0002").Single(Function(r) r("PFC_FILENAME").ToString() = fileName)
        Assert.Equal(1, row("PFN_FTPPATHID"))
        Assert.True(File.Exists(Path.Combine(PageSession.Root, ".run", "ftp", "OwnStore", "PatientDocs", "PT0002", "Lab Reports", row("PFC_FTPFILENAME").ToString())))
    End Sub

    <Fact>
    Public Sub AnImageTypeIsSavedAsAnImageWithItsPrintCheckbox()
        Dim ptNo = PageSession.NewPatientNo()
        Dim page = OpenAttachForm(ptNo)
        ' The extension is upper case, yet the file is still recorded as an image.
        page.PostBack("btAdd", Nothing, "wound.JPG", New Byte() {255, 216, 255})
        Assert.Equal("Image", Saved(ptNo).Single()("PFC_FILETYPE"))
        ' Image rows are the ones that get the list checkbox.
        Assert.Contains("class=""chkAllFilescls""", page.Get("/EMR/PatientFileList.axd?PT_NO=" & ptNo & "&physlno=1&Type=&CallFrom="))
    End Sub
End Class
