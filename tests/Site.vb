Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports Npgsql

''' <summary>The started site (SITE_URL, else http://127.0.0.1:8080), a browser's session of it, and its
''' database (the connection string of src/web.config), where each test arranges its own rows.</summary>
Public Class Site
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    ''' <summary>
    ''' Reads the connection string from the first add element named CAS in the web.config four
    ''' folders above the test output directory; First throws if there is no such element.
    ''' </summary>
    Private Shared ReadOnly ConnectionString As String = XDocument.Load(Path.Combine(AppContext.BaseDirectory, "../../../../src/web.config")).
        Descendants("add").First(Function(e) e.@name = "CAS").@connectionString

    ''' <summary>
    ''' Each Site has its own cookie container, so a session cookie set by sign-in is sent on later
    ''' requests of that instance only.
    ''' </summary>
    Public ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()}) With {.BaseAddress = New Uri(BaseUrl)}

    Public Shared Function Sql(ByVal text As String, ByVal ParamArray values() As Object) As Object
        Using conn As New NpgsqlConnection(ConnectionString)
            conn.Open()
            Dim cmd As New NpgsqlCommand(text, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A signed-in session, as the sign-in stand-in makes it.</summary>
    Public Shared Function SignedIn() As Site
        Dim site As New Site()
        ' EnsureSuccessStatusCode throws unless the final response is a success, so a failed
        ' sign-in stops the test here.
        site.Client.GetAsync("/SignIn.aspx?UserCode=U1&HoCode=H1&ReturnUrl=/SignIn.aspx").Result.EnsureSuccessStatusCode()
        Return site
    End Function

    Public Function [Get](ByVal url As String) As Form
        ' Keeps the url with the page so Post can send the form back to the same address.
        Return New Form(Client.GetStringAsync(url).Result, url)
    End Function

    ''' <summary>Posts the form back as a browser does, with eventTarget as the control that raised it.</summary>
    Public Function Post(ByVal form As Form, Optional ByVal eventTarget As String = "") As Form
        ' Changes this form's own Fields before posting; an empty target stands for a postback
        ' raised by no named control.
        form.Fields("__EVENTTARGET") = eventTarget
        Dim response = Client.PostAsync(form.Url, New FormUrlEncodedContent(form.Fields)).Result
        Return New Form(response.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result, form.Url)
    End Function
End Class

''' <summary>A patient with a doctor's OP visit, stored for one test.</summary>
Public Class Visit
    ''' <summary>
    ''' Twelve hex digits of a new GUID make each visit's codes unique, so tests do not collide;
    ''' DoCode and VisitNo only prefix PtNo, for example Tab12 gives DTab12 and VTab12.
    ''' </summary>
    Public ReadOnly PtNo As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 12)
    Public ReadOnly DoCode As String = "D" & PtNo
    Public ReadOnly VisitNo As String = "V" & PtNo
    Public ReadOnly OpnKey As Long

    Public Sub New(Optional ByVal status As String = "O")
        ' Field initialisers have run by now, so PtNo is set; a birth date 40 years and 2 days
        ' back gives an age of 40 whatever day the test runs.
        Site.Sql("INSERT INTO PATIENTS VALUES (@p0, 'Ms.', 'Test Patient', 'F', CURRENT_DATE - INTERVAL '40 years 2 days', 'House 1', 'Street 2', 'Town 3', 'State 4')", PtNo)
        Site.Sql("INSERT INTO DOCTORS VALUES (@p0, 'Test Doctor')", DoCode)
        OpnKey = Site.Sql("INSERT INTO OP_CONSULTATIONS (DO_CODE, VSC_SLNO, PT_NO, VSD_DATE, OPC_STATUS) VALUES (@p0, @p1, @p2, '2026-12-01', @p3) RETURNING OPN_KEY",
                          DoCode, VisitNo, PtNo, status)
    End Sub

    Public Function Url(Optional ByVal extra As String = "&Module=DD") As String
        ' visitdate is the stored VSD_DATE written day first; extra is appended as is, so a caller
        ' may pass an empty string to drop Module.
        Return $"/Dialysis/DialysisRequest.aspx?Pt_No={PtNo}&DoCode={DoCode}&visitno={VisitNo}&visitdate=01/12/2026&OPIP=OP{extra}"
    End Function

    ''' <summary>Stores a request of this visit (or of no visit) directly; returns its DP_SLNO.</summary>
    Public Function AddRequest(Optional ByVal dryWeight As Decimal = 60, Optional ByVal ofVisit As Boolean = True, Optional ByVal reqDate As Date? = #12/1/2026#) As Long
        ' With ofVisit False, Nothing goes in and Sql stores OPN_KEY as NULL; CObj makes both
        ' branches Object so the key is not converted to a number Nothing.
        Return Site.Sql("INSERT INTO DIALYSIS_REQUESTS (OPN_KEY, PT_NO, DO_CODE, DPD_REQDATE, DPD_STARTDATE, DF_CODE, DPN_DRYWEIGHT, DTC_CODE, DT_CODE) " &
                        "VALUES (@p0, @p1, @p2, @p3, '2026-12-02', 'F2', @p4, 'HD', 'BIC') RETURNING DP_SLNO",
                        If(ofVisit, CObj(OpnKey), Nothing), PtNo, DoCode, reqDate, dryWeight)
    End Function
End Class

''' <summary>A served page's form: the values a browser would post, read from its HTML.</summary>
Public Class Form
    Public ReadOnly Html As String
    Public ReadOnly Url As String
    Public ReadOnly Fields As New Dictionary(Of String, String)

    Public Sub New(ByVal html As String, ByVal url As String)
        Me.Html = html
        Me.Url = url
        For Each tag As Match In Regex.Matches(html, "<input\b[^>]*>")
            Dim name As String = Attr(tag.Value, "name"), type As String = Attr(tag.Value, "type")
            ' A browser posts no disabled input and no button that was not clicked, so they are
            ' left out.
            If name Is Nothing OrElse tag.Value.Contains("disabled=") OrElse type = "submit" OrElse type = "button" Then Continue For
            If type = "checkbox" AndAlso Not tag.Value.Contains("checked=") Then Continue For
            ' An input without a value attribute gets "on", what a browser posts for a ticked box
            ' with none.
            Fields(name) = If(Attr(tag.Value, "value"), "on")
        Next
        For Each area As Match In Regex.Matches(html, "<textarea\b[^>]*name=""([^""]*)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            ' Leading line breaks are dropped because the markup may start the text on a new line.
            Fields(area.Groups(1).Value) = WebUtility.HtmlDecode(area.Groups(2).Value.TrimStart(ControlChars.Lf, ControlChars.Cr))
        Next
        For Each sel As Match In Regex.Matches(html, "<select\b[^>]*name=""([^""]*)""[^>]*>.*?</select>", RegexOptions.Singleline)
            ' Only matches when selected comes directly before value in the option tag.
            Dim chosen As Match = Regex.Match(sel.Value, "<option selected=""selected"" value=""([^""]*)""")
            ' With no selected option the first option's value is posted, as a browser does; a
            ' select with no options yields an empty string.
            Fields(sel.Groups(1).Value) = If(chosen.Success, chosen.Groups(1).Value, Regex.Match(sel.Value, "<option[^>]*value=""([^""]*)""").Groups(1).Value)
        Next
    End Sub

    ''' <summary>The value the page gave the input with that id.</summary>
    Public Function Value(ByVal id As String) As String
        Return If(Attr(Regex.Match(Html, "<input\b[^>]*\bid=""" & id & """[^>]*>").Value, "value"), "")
    End Function

    Public Function IsChecked(ByVal id As String) As Boolean
        Return Regex.Match(Html, "<input\b[^>]*\bid=""" & id & """[^>]*>").Value.Contains("checked=")
    End Function

    ''' <summary>The codes of the ticked commorbidities.</summary>
    Public Function TickedCommorbidities() As List(Of String)
        ' Reads ticks from the served HTML, not from Fields, so ticks set by Tick do not show
        ' here.
        Return Regex.Matches(Html, "<input\b[^>]*name=""chkcommorbidities\$\d+""[^>]*>").Where(Function(m) m.Value.Contains("checked=")).
            Select(Function(m) Attr(m.Value, "value")).ToList()
    End Function

    ''' <summary>Ticks the commorbidity with that code, as a click on its box does.</summary>
    Public Sub Tick(ByVal code As String)
        ' If no box has that code, Attr returns Nothing and using it as the key throws.
        Fields(Attr(Regex.Match(Html, "<input\b[^>]*name=""chkcommorbidities\$\d+"" value=""" & code & """").Value, "name")) = code
    End Sub

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        ' Needs whitespace before the attribute and double quotes; Nothing for an absent attribute
        ' differs from an empty value.
        Dim m As Match = Regex.Match(tag, "\s" & name & "=""([^""]*)""")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function
End Class
