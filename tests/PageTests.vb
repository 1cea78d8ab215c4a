Imports System.IO
Imports System.Net
Imports Xunit

' The IsEditable failure test takes the consultations table away for a moment, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>One test per job of ../shared/jobs.md, then the rules they rest on, through the page as the site serves it.</summary>
Public Class PageTests
    ''' <summary>
    ''' The exact script the page emits for a read-only visit. The double space after "select," must
    ''' match the page's output character for character.
    ''' </summary>
    Private Const ReadOnlyScript As String = "$('input, select,  textarea').attr('disabled','disabled');"

    ''' <summary>
    ''' Creates a patient with a fresh id. When an occupation is given, an occupations row is added
    ''' whose code is the patient number itself, so tests can expect hidOccupationCode to equal
    ''' ptNo.
    ''' </summary>
    Private Shared Function NewPatient(sex As String, Optional occupation As String = Nothing) As String
        Dim ptNo As String = Site.NewId("P")
        If occupation IsNot Nothing Then Site.Sql("INSERT INTO occupations VALUES (@p0, @p1)", ptNo, occupation)
        ' Columns are in the order pt_no, sex and occupation code, and the code is NULL when there
        ' is no occupation.
        Site.Sql("INSERT INTO patients VALUES (@p0, @p1, @p2)", ptNo, sex, If(occupation Is Nothing, Nothing, ptNo))
        Return ptNo
    End Function

    ''' <summary>
    ''' Stores loadHistory ("Y" or "N") in doctorsettings. The tests expect "Y" to make the page
    ''' fall back to the previous visit's past history.
    ''' </summary>
    Private Shared Function NewDoctor(loadHistory As String) As String
        Dim doCode As String = Site.NewId("D")
        Site.Sql("INSERT INTO doctorsettings VALUES (@p0, @p1)", doCode, loadHistory)
        Return doCode
    End Function

    ''' <summary>A consultation of the patient with the doctor, daysAgo days ago, with these past-history lines.</summary>
    Private Shared Function NewVisit(ptNo As String, doCode As String, daysAgo As Integer, closed As Boolean, ParamArray lines As String()) As String
        Dim visitNo As String = Site.NewId("V")
        ' The visit date is now minus daysAgo days, so a larger daysAgo means an earlier visit.
        Site.Sql("INSERT INTO consultations VALUES (@p0, @p1, @p2, now() - make_interval(days => @p3), @p4)", visitNo, ptNo, doCode, daysAgo, closed)
        For i As Integer = 0 To lines.Length - 1
            ' lineno starts at 1 and follows the order of the given lines, which is the order the
            ' page joins them in.
            Site.Sql("INSERT INTO pasthistory VALUES (@p0, @p1, @p2, @p3, @p4)", ptNo, visitNo, doCode, i + 1, lines(i))
        Next
        Return visitNo
    End Function

    <Fact>
    Public Sub SignInGate_NoSessionGoesToSignInThenThePageOpens()
        Dim ptNo As String = NewPatient("F"), doCode As String = NewDoctor("N")
        Dim visitNo As String = NewVisit(ptNo, doCode, 0, False)
        ' A new Site has no session cookie, so the page is expected to answer with a redirect to
        ' sign-in rather than render.
        Dim browser As Site = New Site().Open(ptNo, visitNo, doCode)

        Assert.Equal(HttpStatusCode.Found, browser.Response.StatusCode)
        Dim signIn As String = browser.Response.Headers.Location.OriginalString
        Assert.StartsWith("/Login.aspx?ReturnUrl=", signIn)
        ' Posting to the Location from the first response carries ReturnUrl, so the sign-in page's
        ' redirect should point back at the page.
        browser.Send(Net.Http.HttpMethod.Post, Site.BaseUrl & signIn, New Dictionary(Of String, String) From {{"UserCode", "U1"}})
        ' The Location is URL-decoded and the base URL stripped, so the same path matches whether
        ' it comes back encoded or absolute.
        Assert.Equal($"/EMR/PastPersonalHistory.aspx?pt_no={ptNo}&VisitNo={visitNo}&DoCode={doCode}&Popup=N",
                     WebUtility.UrlDecode(browser.Response.Headers.Location.OriginalString).Replace(Site.BaseUrl, ""))
        browser.Open(ptNo, visitNo, doCode)
        Assert.Equal(HttpStatusCode.OK, browser.Response.StatusCode)
        Assert.Contains("id=""btSave""", browser.Html)

        ' A second Site with the same HTML and URL but no cookie posts the form like a browser
        ' whose session has expired. It must be sent to sign-in and must write nothing.
        Dim expired As New Site With {.Html = browser.Html, .Url = browser.Url}
        expired.Save("txthEducation=BA")
        Assert.StartsWith("/Login.aspx?ReturnUrl=", expired.Response.Headers.Location.OriginalString)
        Assert.Equal(0L, CLng(Site.Sql("SELECT count(*) FROM personalhistory WHERE pt_no = @p0", ptNo)))
    End Sub

    <Fact>
    Public Sub OpenPage_ShowsOccupationMaritalStatusesAndSavedHistory()
        ' The occupation code equals ptNo, which is why hidOccupationCode is compared with ptNo
        ' below.
        Dim ptNo As String = NewPatient("M", "Engineer"), doCode As String = NewDoctor("N")
        ' Values in column order: pt_no, education, marital code, sons, daughters, pregnancies,
        ' notes, physical, psychological, sexual activity and user code.
        Site.Sql("INSERT INTO personalhistory VALUES (@p0, 'MBBS', 'M', 2, 1, 0, 'Non-smoker', 'Good', 'Average', 'Excellent', 'U0')", ptNo)
        Dim page As Site = New Site().SignIn("U1").Open(ptNo, NewVisit(ptNo, doCode, 0, False), doCode)

        Assert.Equal("Engineer", page.Value("txtOccupation"))
        Assert.Equal(ptNo, page.Value("hidOccupationCode"))
        Assert.Matches("<select name=""dpMStatus"" id=""dpMStatus"">\s*<option value="""">--Select--</option>\s*<option value=""S"">Single</option>", page.Html)
        Assert.Contains("<option selected=""selected"" value=""M"">Married</option>", page.Html)
        ' The stored words Good, Average and Excellent are expected back as the checked radio
        ' values 4, 2 and 5. hidMode reads Edit because a row already exists.
        Assert.Equal({"MBBS", "2", "1", "Non-smoker", "4", "2", "5", "Edit"},
                     {page.Value("txthEducation"), page.Value("txtSons"), page.Value("txtNoDaughters"), page.Value("txtNotesOnPersonal"),
                      page.Value("rdbPhysical"), page.Value("rdbPsycology"), page.Value("rdbSex"), page.Value("hidMode")})
        ' The patient is male, so the obstetric row must not be rendered at all.
        Assert.DoesNotContain("trObstetric", page.Html)
    End Sub

    <Fact>
    Public Sub OpenPage_WithNothingSavedFieldsAreEmptyAndAWomanHasTheObstetricRow()
        Dim ptNo As String = NewPatient("F"), doCode As String = NewDoctor("N")
        Dim page As Site = New Site().SignIn("U1").Open(ptNo, NewVisit(ptNo, doCode, 0, False), doCode)

        ' With no personalhistory row, hidMode stays empty. rdbPhysical is Nothing because no
        ' radio is checked.
        Assert.Equal({"", "", "", "", "", Nothing}, {page.Value("txtOccupation"), page.Value("hidOccupationCode"),
                     page.Value("txthEducation"), page.Value("txtNoPregnacy"), page.Value("hidMode"), page.Value("rdbPhysical")})
        Assert.Contains("<tr id=""trObstetric""", page.Html)
    End Sub

    <Fact>
    Public Sub PastHistory_ShowsThisVisitsLinesByThisDoctor()
        ' The doctor loads history ("Y"), yet only the current visit's lines may show. This is
        ' because this visit has lines of its own, and neither the older visit nor another
        ' doctor's same-day visit is used.
        Dim ptNo As String = NewPatient("M"), doCode As String = NewDoctor("Y")
        NewVisit(ptNo, doCode, 30, True, "Old line." & vbLf)
        NewVisit(ptNo, NewDoctor("N"), 0, False, "Another doctor's line." & vbLf)
        Dim visitNo As String = NewVisit(ptNo, doCode, 0, False, "Asthma." & vbLf, "Fracture in 2001." & vbLf)

        Assert.Equal("Asthma." & vbLf & "Fracture in 2001." & vbLf, New Site().SignIn("U1").Open(ptNo, visitNo, doCode).Value("txtPastHistory"))
    End Sub

    <Theory>
    <InlineData("Y", "Latest earlier visit." & vbLf)>
    <InlineData("N", "")>
    Public Sub PastHistory_WithNoneForThisVisitShowsThePreviousVisitsOnlyWhenTheDoctorLoadsHistory(loadHistory As String, expected As String)
        ' Visits by this doctor at 60 and 30 days ago have lines, and 10 days ago has none.
        ' Another doctor's visit is 5 days ago, and a later one by this doctor is today. With "Y",
        ' the 30-day visit is expected: the 10-day visit has no lines, the 5-day visit is another
        ' doctor's, and today's is after the current visit.
        Dim ptNo As String = NewPatient("F"), doCode As String = NewDoctor(loadHistory)
        NewVisit(ptNo, doCode, 60, True, "Oldest visit." & vbLf)
        NewVisit(ptNo, doCode, 30, True, "Latest earlier visit." & vbLf)
        NewVisit(ptNo, doCode, 10, True)
        NewVisit(ptNo, NewDoctor("Y"), 5, True, "Another doctor's visit." & vbLf)
        Dim visitNo As String = NewVisit(ptNo, doCode, 1, False)
        NewVisit(ptNo, doCode, 0, False, "A later visit." & vbLf)

        Assert.Equal(expected, New Site().SignIn("U1").Open(ptNo, visitNo, doCode).Value("txtPastHistory"))
    End Sub

    <Fact>
    Public Sub ReadOnlyVisit_AClosedConsultationDisablesEveryInputAndAnOpenOneDoesNot()
        Dim ptNo As String = NewPatient("M"), doCode As String = NewDoctor("N")
        Dim browser As Site = New Site().SignIn("U1")

        ' A consultation created closed must render with every input disabled.
        Assert.Contains(ReadOnlyScript, browser.Open(ptNo, NewVisit(ptNo, doCode, 3, True), doCode).Html)
        Dim visitNo As String = NewVisit(ptNo, doCode, 0, False)
        Assert.DoesNotContain(ReadOnlyScript, browser.Open(ptNo, visitNo, doCode).Html)

        ' Closing the visit after the page was rendered checks that Save looks up editability
        ' again when the form is posted.
        Site.Sql("UPDATE consultations SET closed = true WHERE visitno = @p0", visitNo)
        browser.Save("txthEducation=BA")
        Assert.Contains("ShowError('Warning','This visit can no longer be edited');", browser.Html)
        Assert.Equal(0L, CLng(Site.Sql("SELECT count(*) FROM personalhistory WHERE pt_no = @p0", ptNo)))
    End Sub

    <Fact>
    Public Sub ReadOnlyVisit_AFailureInTheCheckIsLoggedAndThePageStillOpens()
        ' This doctor has no doctorsettings row, so LoadHistory is "" and only this visit's lines
        ' are loaded.
        Dim ptNo As String = NewPatient("F"), doCode As String = Site.NewId("D")
        Dim visitNo As String = NewVisit(ptNo, doCode, 0, False, "Diabetes." & vbLf)
        ' The log file the site appends to, reached from the test's output folder.
        Dim logFile As String = Path.Combine(AppContext.BaseDirectory, "../../../../src/App_Data/emr.log")
        ' Records the current length, so that only this test's new entries are read below.
        Dim logged As Long = If(File.Exists(logFile), New FileInfo(logFile).Length, 0)
        Dim page As Site
        ' Renaming the table makes the editability query fail. Finally renames it back even if the
        ' request throws, which is why tests run one at a time.
        Site.Sql("ALTER TABLE consultations RENAME TO consultations_away")
        Try
            page = New Site().SignIn("U1").Open(ptNo, visitNo, doCode)
        Finally
            Site.Sql("ALTER TABLE consultations_away RENAME TO consultations")
        End Try

        Assert.Equal(HttpStatusCode.OK, page.Response.StatusCode)
        ' The lines still load because the query for this visit's own past history reads only
        ' pasthistory.
        Assert.Equal("Diabetes." & vbLf, page.Value("txtPastHistory"))
        ' A failed check leaves the page editable.
        Assert.DoesNotContain(ReadOnlyScript, page.Html)
        Dim entry As String = File.ReadAllText(logFile).Substring(CInt(logged))
        Assert.Contains("Method : DisableControls", entry)
        Assert.Contains("consultations", entry)
    End Sub

    <Fact>
    Public Sub Save_CreatesThenUpdatesThePersonalHistoryWithTheSignedInUser()
        Dim ptNo As String = NewPatient("F"), doCode As String = NewDoctor("N")
        Site.Sql("INSERT INTO occupations VALUES (@p0, 'Weaver')", ptNo & "W")
        Dim visitNo As String = NewVisit(ptNo, doCode, 0, False)
        Dim page As Site = New Site().SignIn("U1").Open(ptNo, visitNo, doCode)

        ' "three" in the numeric pregnancy field must make the save fail with an error, re-enable
        ' the button and store nothing.
        page.Save("txthEducation=BA", "txtNoPregnacy=three")
        Assert.Contains("ShowError('Error','Personal history could not be saved');$('#btSave').removeAttr('disabled');", page.Html)
        Assert.Equal(0L, CLng(Site.Sql("SELECT count(*) FROM personalhistory WHERE pt_no = @p0", ptNo)))

        ' The occupation code is the one inserted above. rdbPhysical=3 is expected to be stored as
        ' Satisfactory.
        page.Save("txtOccupation=Weaver", $"hidOccupationCode={ptNo}W", "txthEducation=BA", "txtSons=1", "txtNoDaughters=2",
                  "txtNoPregnacy=3", "dpMStatus=W", "rdbPhysical=3", "txtNotesOnPersonal=Vegetarian.")
        Assert.Equal("Edit", page.Value("hidMode"))
        Assert.Contains("window.parent.$('#btnRefreshAllergy').click();ShowSuccess();NextPage();$('#btSave').removeAttr('disabled');", page.Html)
        ' occupationcode is read from patients through the join, while the other fields come from
        ' personalhistory.
        Assert.Equal("BA|W|1|2|3|Vegetarian.|Satisfactory|U1|" & ptNo & "W",
                     CStr(Site.Sql("SELECT concat_ws('|', highesteducation, maritalstatuscode, numberofsons, numberofdaughters, noofpregnancy, " &
                              "notesonpersonalhistory, physicalstrength, usercode, occupationcode) FROM personalhistory JOIN patients USING (pt_no) WHERE pt_no = @p0", ptNo)))

        ' Another user reopens the page. hidMode reads Edit, so this save is expected to update
        ' the row rather than insert another.
        Dim reopened As Site = New Site().SignIn("U2").Open(ptNo, visitNo, doCode)
        Assert.Equal({"Weaver", "BA", "3", "Edit"}, {reopened.Value("txtOccupation"), reopened.Value("txthEducation"), reopened.Value("txtNoPregnacy"), reopened.Value("hidMode")})
        reopened.Save("txthEducation=MA", "txtSons=4")
        Assert.Contains("ShowSuccess();NextPage();", reopened.Html)
        ' A count of 1 shows the second save updated the existing row. The usercode becomes U2,
        ' the user who last saved.
        Assert.Equal("1|MA|4|U2", CStr(Site.Sql("SELECT concat_ws('|', count(*), max(highesteducation), max(numberofsons), max(usercode)) FROM personalhistory WHERE pt_no = @p0", ptNo)))
    End Sub

    <Fact>
    Public Sub Save_AnOccupationTypedWithNoCodeIsRefusedAndNothingIsSaved()
        Dim ptNo As String = NewPatient("M"), doCode As String = NewDoctor("N")
        Dim page As Site = New Site().SignIn("U1").Open(ptNo, NewVisit(ptNo, doCode, 0, False), doCode)

        ' An occupation is typed, but hidOccupationCode is empty, as when no listed occupation was
        ' picked.
        page.Save("txtOccupation=Astronaut", "hidOccupationCode=", "txthEducation=PhD")
        Assert.Contains("ShowError('Warning','Enter Valid Occupation ');", page.Html)
        Assert.DoesNotContain("ShowSuccess();NextPage();", page.Html)
        Assert.Equal(0L, CLng(Site.Sql("SELECT count(*) FROM personalhistory WHERE pt_no = @p0", ptNo)))
    End Sub
End Class
