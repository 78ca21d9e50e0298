Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Npgsql
Imports Xunit

' Drives the running site (./run.sh test starts it) over HTTP as a browser does, and reads the database where a
' job's result lands. The tests share the database, so they stay in this one class, which xunit runs in turn.
Public Class PatientFeedBackEntryTests
    Private Const Site As String = "http://127.0.0.1:8080"
    Private Const Database As String = "Host=127.0.0.1;Database=patientfeedback;Username=patientfeedback;Password=patientfeedback"
    ''' <summary>
    ''' Each test appends the feedback serial number after fbSlNo=.
    ''' </summary>
    Private Const InPatient As String = "pt_no=T901&ipNo=T9IP1&formSlNo=901&fbDate=16/12/2026&fbSlNo="
    ''' <summary>
    ''' ipNo=0 makes this an out-patient, and the encoded leading space with a lower-case t checks
    ''' that the page turns it into T902.
    ''' </summary>
    Private Const OutPatient As String = "pt_no=%20t902&ipNo=0&formSlNo=901&fbDate=16/12/2026&fbSlNo="
    ''' <summary>
    ''' One client keeps the cookies, so the session started in the constructor carries into every
    ''' request of the test.
    ''' </summary>
    Private ReadOnly _client As HttpClient = NewClient()

    ''' <summary>
    ''' xunit builds a new instance for each test, so the data script runs and the stub sign-in sets
    ''' UserCode and HoCode afresh before every test.
    ''' </summary>
    Public Sub New()
        Execute(File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "TestData.sql")))
        _client.GetStringAsync("/stubs/Login.aspx?UserCode=T9USER&HoCode=T9HO").Wait()
    End Sub

    <Fact>
    Public Sub OpeningForAnInPatientShowsThePatientTheRanksAndTheQuestions()
        Dim page = Open(InPatient & "901")
        Assert.Equal("T9IP1", Value(page, "txtIpNo"))
        Assert.Equal("T In Patient", Value(page, "txtPtName"))
        Assert.Equal("46Y 9M 15D", Value(page, "txtAge0"))
        Assert.Equal("T-1 / T Ward", Value(page, "txtRoom"))
        Assert.Equal("Dr.T Doctor", Value(page, "txtDoctor"))
        Assert.Contains("Excellent<span class='RankValue'>5</span>", page)
        Assert.Contains("Poor<span class='RankValue'>1</span>", page)
        Assert.Contains("T Courteous?", page)
        Assert.Contains("T Room clean?", page)
        Assert.DoesNotContain("T Waiting area?", page)
        Assert.DoesNotContain("T Retired?", page)
        ' Group and subgroup labels appear once each because loadGrid blanks their repeats.
        Assert.Single(Regex.Matches(page, ">T Nursing<"))
        Assert.Single(Regex.Matches(page, ">T Care<"))
        ' A rank-1 answer box is rendered, but the rank-0 column is not.
        Assert.Contains("$chk1""", page)
        Assert.DoesNotContain("$chk0""", page)
        Assert.Contains("SetDatatable();", page)
    End Sub

    <Fact>
    Public Sub OpeningForAnOutPatientShowsThatDaysVisit()
        Dim page = Open(OutPatient & "901")
        Assert.Equal("T902", Value(page, "txtOpPatientId"))
        Assert.Equal("Male", Value(page, "txtOpGender"))
        ' A whole number of years shows as "26Y", without zero months or days.
        Assert.Equal("26Y", Value(page, "txtOpAge1"))
        Assert.Equal("T Room A", Value(page, "txtOpConsRoom"))
        Assert.Equal("T Kin", Value(page, "txtopNOK"))
        Assert.Equal("16/12/2026", Value(page, "txtOpConsDate"))
        Assert.Contains("T Waiting area?", page)
        Assert.DoesNotContain("T Room clean?", page)
    End Sub

    <Fact>
    Public Sub SaveStoresEveryAnswerAndThePsi()
        ' ctl02 is the grid's first data row after the header; the third question is left
        ' unanswered and should be stored as -1.
        Dim reply = Post(InPatient & "901", "btnSave", "grdOptions$ctl02$chk5", "on", "grdOptions$ctl03$chk4", "on",
                         "grdOptions$ctl03$chkActionReq", "on", "grdOptions$ctl03$txtRemarks", "T slow")
        Assert.Contains("ShowSuccess();", reply)
        Assert.Equal("901:5:N:|902:4:Y:T slow|903:-1:N:", Answers(901))
        ' 90 is (5 + 4) / (2 answers × 5 ranks) × 100.
        Assert.Equal("90.00|T9USER|T9HO|N", Scalar("SELECT PFN_PSI || '|' || PFC_ENTRYUSER || '|' || PFC_HOCODE || '|' || PFB_CANCELED FROM PF_FEEDBACK WHERE PFB_SLNO = 901"))
    End Sub

    <Fact>
    Public Sub SaveAndPrintReplacesTheAnswersThenPrints()
        Dim reply = Post(InPatient & "902", "btnSaveAndPrint", "grdOptions$ctl02$chk3", "on")
        Assert.Equal("SaveAndPrint", Value(reply, "hdnType"))
        Assert.Contains("$('#hidPrint').click();", reply)
        ' The earlier answers are replaced, and 60 is 3 / (1 × 5) × 100.
        Assert.Equal("901:3:N:|902:-1:N:|903:-1:N:", Answers(902))
        Assert.Equal("60.00", Scalar("SELECT PFN_PSI FROM PF_FEEDBACK WHERE PFB_SLNO = 902"))
    End Sub

    <Fact>
    Public Sub AClosedOrCancelledFeedbackCannotBeSaved()
        ' Feedbacks 903 and 904 are closed or cancelled, so both save buttons render disabled,
        ' while 901 keeps them enabled.
        For Each feedBack In {"903", "904"}
            Dim page = Open(OutPatient & feedBack)
            Assert.Contains("disabled=""disabled"" id=""btnSave""", page)
            Assert.Contains("disabled=""disabled"" id=""btnSaveAndPrint""", page)
        Next
        Assert.DoesNotContain("disabled=""disabled"" id=""btnSave", Open(OutPatient & "901"))
    End Sub

    <Fact>
    Public Sub WithoutRanksOrActiveQuestionsThereIsNothingToAnswer()
        ' Deactivating every rank makes loadrank fail; Finally restores them so later tests see
        ' ranks even if an assertion fails.
        Execute("UPDATE PF_RANK SET PFC_STATUS = 'N'")
        Try
            Dim page = Open(InPatient & "901")
            Assert.Contains("ShowError('Error','Please set Ranks.')", page)
            Assert.DoesNotContain("T Courteous?", page)
        Finally
            Execute("UPDATE PF_RANK SET PFC_STATUS = 'Y'")
        End Try
        ' Form 902 has no active question for this patient, so the notice shows instead of the
        ' grid.
        Assert.Contains("There is no Questions to answer.", Open(OutPatient.Replace("formSlNo=901", "formSlNo=902") & "905"))
    End Sub

    <Fact>
    Public Sub AVisitorNotSignedInIsSentToSignInAndSaveAndPrintClosesTheDialog()
        ' A fresh client has no session cookie, and with automatic redirects off, the redirect
        ' itself can be checked.
        Dim reply = NewClient().GetAsync("/PF/PatientFeedBackEntry.aspx?" & InPatient & "901").Result
        Assert.Equal(HttpStatusCode.Redirect, reply.StatusCode)
        ' HttpUtility.UrlEncode writes the slashes as lower-case %2f.
        Assert.StartsWith("/stubs/Login.aspx?ReturnUrl=%2fPF%2fPatientFeedBackEntry.aspx", reply.Headers.Location.OriginalString)
        Dim page = Open(InPatient & "901&TYPE=SaveAndPrint")
        Assert.Contains("window.parent.$('#CallingPageDiv').dialog('close');", page)
        Assert.Contains("window.parent.$('#btnShow').click();", page)
    End Sub

    <Fact>
    Public Sub SavingAFeedbackThatDoesNotExistFailsAndIsLogged()
        ' The log is found relative to the test output folder, and only text added after this
        ' point is searched.
        Dim log = Path.Combine(AppContext.BaseDirectory, "../../../../src/App_Data/Error.log")
        Dim before = If(File.Exists(log), File.ReadAllText(log).Length, 0)
        ' Feedback 999 has no header row, so InsertFeedBackDetails throws and btnSave_Click logs
        ' it under its own name.
        Dim reply = Post(InPatient & "999", "btnSave", "grdOptions$ctl02$chk5", "on")
        Assert.Contains("ShowError('Error','Failed to Save Patient Feedback.');", reply)
        Assert.Contains("btnSave_Click", File.ReadAllText(log).Substring(before))
    End Sub

    ''' <summary>
    ''' Redirects are not followed and each client has its own cookies, so a new client acts as a
    ''' visitor who is not signed in.
    ''' </summary>
    Private Shared Function NewClient() As HttpClient
        Dim handler As New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()}
        Return New HttpClient(handler) With {.BaseAddress = New Uri(Site)}
    End Function

    Private Function Open(query As String) As String
        Return _client.GetStringAsync("/PF/PatientFeedBackEntry.aspx?" & query).Result
    End Function

    ' Posts the page back as its button would, with its hidden fields and the fields given as name, value pairs.
    Private Function Post(query As String, button As String, ParamArray fields() As String) As String
        ' Every hidden input of a fresh GET is copied, including view state and the page's own
        ' hidden fields, so the postback carries what the server expects; __EVENTTARGET names the
        ' button to click.
        Dim form As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(Open(query), "<input [^>]*type=""hidden""[^>]*>")
            form(Attribute(tag.Value, "name")) = Attribute(tag.Value, "value")
        Next
        form("__EVENTTARGET") = button
        ' fields come as name, value pairs, so an odd count throws.
        For i = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Dim reply = _client.PostAsync("/PF/PatientFeedBackEntry.aspx?" & query, New FormUrlEncodedContent(form)).Result
        Return reply.Content.ReadAsStringAsync().Result
    End Function

    Private Shared Function Attribute(tag As String, name As String) As String
        ' Takes the first quoted name="…" value in the tag and HTML-decodes it; a missing
        ' attribute gives empty text.
        Return WebUtility.HtmlDecode(Regex.Match(tag, "\b" & name & "=""([^""]*)""").Groups(1).Value)
    End Function

    Private Shared Function Value(page As String, id As String) As String
        ' An input with that id that is not found gives empty text rather than failing.
        Return Attribute(Regex.Match(page, "<input [^>]*id=""" & id & """[^>]*>").Value, "value")
    End Function

    Private Shared Function Answers(feedBack As Integer) As String
        ' One entry per answer as option:answer:action:remarks, joined by | in option order.
        Return Scalar("SELECT STRING_AGG(PFOP_SLNO || ':' || PFN_ANSWER || ':' || PFC_ACTIONREQ || ':' || PFC_REMARKS, '|' ORDER BY PFOP_SLNO) " &
                      "FROM PF_FEEDBACKDETL WHERE PFB_SLNO = " & feedBack)
    End Function

    Private Shared Function Scalar(sql As String) As String
        Using con As New NpgsqlConnection(Database), cmd As New NpgsqlCommand(sql, con)
            con.Open()
            Return cmd.ExecuteScalar().ToString()
        End Using
    End Function

    Private Shared Sub Execute(sql As String)
        ' Runs as one command, so a whole script of several statements, such as TestData.sql, goes
        ' in at once.
        Using con As New NpgsqlConnection(Database), cmd As New NpgsqlCommand(sql, con)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
