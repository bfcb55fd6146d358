''' <summary>
''' Requests the page served by run.sh (its address in PAGE_URL) as a browser does, against the
''' sample rows of db/schema.sql.
''' </summary>
Public Class AppointmentHistoryTests
    ''' <summary>
    ''' The page address is read once from the environment and shared by every test in the class.
    ''' </summary>
    Private Shared ReadOnly PageUrl As String = Environment.GetEnvironmentVariable("PAGE_URL")
    Private Shared ReadOnly Client As New HttpClient()

    ''' <summary>
    ''' Opens the page, then sends the postback that changing the list named by target makes,
    ''' with the three lists set to the given values: a partial one as the browser sends it, unless
    ''' async is False. Returns the response's status and body, white space collapsed.
    ''' </summary>
    Private Shared Function Choose(target As String, patient As String, doctor As String, hospital As String,
                                   Optional hidDocodes As String = "", Optional async As Boolean = True) As Tuple(Of HttpStatusCode, String)
        ' The page is fetched first so that the postback carries the view state and event
        ' validation of a fresh render, which the server checks against the posted list values.
        Dim page As String = Client.GetStringAsync(PageUrl).Result
        Dim fields As New Dictionary(Of String, String) From {
            {"__EVENTTARGET", target}, {"__EVENTARGUMENT", ""},
            {"__VIEWSTATE", Hidden(page, "__VIEWSTATE")}, {"__EVENTVALIDATION", Hidden(page, "__EVENTVALIDATION")},
            {"hidDocodes", hidDocodes}, {"cmbPatient", patient}, {"cmbDoctor", doctor}, {"cmbHospital", hospital}}
        ' ScriptManager1 names the panel to refresh and the control that caused it, for example
        ' "UpdatePanel1|cmbPatient". With the X-MicrosoftAjax header, the reply comes back as a
        ' delta, which is the form the patient test looks for.
        If async Then
            fields.Add("ScriptManager1", "UpdatePanel1|" & target)
            fields.Add("__ASYNCPOST", "true")
        End If
        Dim request As New HttpRequestMessage(HttpMethod.Post, PageUrl) With {.Content = New FormUrlEncodedContent(fields)}
        If async Then request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Dim response As HttpResponseMessage = Client.SendAsync(request).Result
        ' The reply is read whatever its status. This lets the refusal test inspect a 500 body
        ' instead of seeing an exception.
        Return Tuple.Create(response.StatusCode, Collapse(response.Content.ReadAsStringAsync().Result))
    End Function

    Private Shared Function Hidden(page As String, name As String) As String
        ' This matches only when the value attribute directly follows the id attribute. On no
        ' match, the group's value is an empty string, so an empty field is posted.
        Return Regex.Match(page, "id=""" & name & """ value=""([^""]*)""").Groups(1).Value
    End Function

    ''' <summary>
    ''' Line breaks and indentation become single spaces, so the card patterns below can be written
    ''' with plain single spaces.
    ''' </summary>
    Private Shared Function Collapse(html As String) As String
        Return Regex.Replace(html, "\s+", " ")
    End Function

    ''' <summary>The patient name of each card, in order.</summary>
    Private Shared Function Patients(html As String) As String()
        ' This runs on collapsed markup. The lazy capture stops at the first " </div>", giving one
        ' name per card in page order.
        Return Regex.Matches(html, "Patient Name </div> <div class=""ItemValue""> ([^<]+?) </div>").
            Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub Page_RendersHeadFormPanelAndClosedDivs()
        Dim response As HttpResponseMessage = Client.GetAsync(PageUrl).Result
        Dim html As String = response.Content.ReadAsStringAsync().Result
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.StartsWith("<!DOCTYPE html", html)
        Assert.Contains("<title>Appointment History</title>", html)
        Assert.Contains(".ViewCard {", html)
        Assert.Matches("<body>\s*<form [^>]*id=""frmAppointmentHistory""", html)
        Assert.Contains("Loading...", html)
        Assert.Contains("id=""cmbPatient""", html)
        Assert.Contains("id=""cmbDoctor""", html)
        Assert.Contains("id=""cmbHospital""", html)
        Assert.Matches("</div>\s*</div>\s*<!--content_box-->\s*</div>", html)
        ' The page must end with CRLF line breaks exactly as written, with nothing after the
        ' closing html tag.
        Assert.EndsWith("</form>" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf, html)
        ' "<div[ >]" counts both "<div>" and "<div class=...>". Equal counts of openings and
        ' closings give a rough check that every div is closed.
        Assert.Equal(Regex.Matches(html, "<div[ >]").Count, Regex.Matches(html, "</div>").Count)
    End Sub

    <Fact>
    Public Sub Page_ListsEveryAppointmentNewestFirst()
        Dim html As String = Collapse(Client.GetStringAsync(PageUrl).Result)
        ' The query orders by appointment time, newest first, so the six sample rows must come
        ' back in exactly this order.
        Assert.Equal({"Anna Perera", "Ruwan Silva", "Anna Perera", "Ruwan Silva", "Nimal Fernando", "Nimal Fernando"}, Patients(html))
        Assert.Contains("App Date </div> <div class=""ItemValue""> 20/12/2026 </div>", html)
        Assert.Contains("App Time </div> <div class=""ItemValue""> 09:30 AM </div>", html)
        Assert.Contains("App Time </div> <div class=""ItemValue""> 05:15 PM </div>", html)
        ' The session name is followed by a hidden input that holds the session code, named inside
        ' rptList's naming container.
        Assert.Matches("Morning <input name=""rptList\$ctl01\$hidsessioncode""[^>]* value=""MOR"" />", html)
        Assert.Contains("Token </div> <div class=""ItemValue""> 12 </div>", html)
        Assert.Contains("Dr. Kamal Jayasinghe </div>", html)
        Assert.Matches("Anna Perera </div> </div> <div class=""CardFooter"">&nbsp; <div class=""ItemValue""> <span class='Legend Pending'><b>Confirmed</b></span> </div>", html)
        Assert.Contains("<span class='Legend Cancel'><b>Cancelled</b></span>", html)
        Assert.Contains("<span class='Legend Present'><b>Not Visited</b></span>", html)
        Assert.Contains("<span class='Legend Visit'><b>Visited</b></span>", html)
        Assert.DoesNotContain("No appointments found!", html)
    End Sub

    <Fact>
    Public Sub ChoosingPatient_ListsOnlyThatPatientsAppointments()
        ' Doctor "0" and hospital "0" mean "All", so the query's "@x = 0 OR" branches let only the
        ' patient filter narrow the rows.
        Dim html As String = Choose("cmbPatient", "3", "0", "0").Item2
        Assert.Contains("|updatePanel|UpdatePanel1|", html)
        Assert.Equal({"Nimal Fernando", "Nimal Fernando"}, Patients(html))
    End Sub

    <Fact>
    Public Sub ChoosingDoctor_ListsOnlyThatDoctorsAppointments()
        Dim html As String = Choose("cmbDoctor", "0", "2", "0").Item2
        Assert.Equal({"Ruwan Silva", "Nimal Fernando"}, Patients(html))
        ' Each card prints its doctor's name once, so two cards give two matches.
        Assert.Equal(2, Regex.Matches(html, "Dr. Sarah Mendis </div>").Count)
    End Sub

    <Fact>
    Public Sub ChoosingHospital_ListsOnlyThatHospitalsAppointments()
        Assert.Equal({"Ruwan Silva", "Ruwan Silva", "Nimal Fernando"}, Patients(Choose("cmbHospital", "0", "0", "2").Item2))
    End Sub

    <Fact>
    Public Sub ChoiceMatchingNothing_ShowsNoticeAndNoCard()
        ' Anna Perera and Sarah Mendis each have appointments, but none together.
        Dim html As String = Choose("cmbDoctor", "1", "2", "0").Item2
        Assert.Contains("No appointments found!", html)
        ' The bound table is empty, so the repeater renders no card, and only the notice remains.
        Assert.DoesNotContain("ViewCard", html)
    End Sub

    <Fact>
    Public Sub PostbackCarryingMarkup_IsRefused()
        ' A full postback is sent here because async is False. Markup in hidDocodes is rejected by
        ' ASP.NET request validation before the page code runs, and the reply carries status 500.
        Dim result = Choose("cmbPatient", "1", "0", "0", "<script>alert(1)</script>", async:=False)
        Assert.Equal(HttpStatusCode.InternalServerError, result.Item1)
        Assert.Contains("A potentially dangerous Request.Form value was detected", result.Item2)
    End Sub
End Class
