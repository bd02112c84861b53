Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>Opening the request form for a patient's visit.</summary>
Public Class OpenFormTests
    ''' <summary>
    ''' The script is matched character for character, including its double space, so it must equal
    ''' the page's lock script exactly.
    ''' </summary>
    Private Const LockScript As String = "$('input, select,  textarea').attr('disabled','disabled');"

    <Fact>
    Public Sub OpensTheFormForAVisit()
        Dim visit As New Visit()
        Dim form As Form = Site.SignedIn().Get(visit.Url())
        Assert.Contains("<form method=""post""", form.Html)
        Assert.Equal(visit.OpnKey.ToString(), form.Value("hdnopnkey"))
        Assert.Equal("", form.Value("txt_StartDate"))
        ' The first commorbidity in code order is CVA, so DM is item 1 of the checkbox list.
        Assert.Contains("value=""DM"" /><label for=""chkcommorbidities_1"">Diabetes</label>", form.Html)
    End Sub

    <Fact>
    Public Sub ShowsThePatientStripOnlyFromTheDialysisModule()
        Dim visit As New Visit()
        Dim browser As Site = Site.SignedIn()
        Dim html As String = browser.Get(visit.Url()).Html
        Assert.Contains($"<label id=""lblid"" class=""BlueRoundBox"">{visit.PtNo}</label>", html)
        Assert.Contains("<label id=""lblname"" class=""RedRoundBox"">Ms. Test Patient</label>", html)
        ' Sex and the PtAge column are joined by a slash.
        Assert.Contains("<label id=""lblAge"">Female/40</label>", html)
        ' The four address parts are joined with commas.
        Assert.Contains("<label id=""lbladd"">House 1,Street 2,Town 3,State 4</label>", html)
        Assert.DoesNotContain("id=""btnPrev""", html)
        Assert.DoesNotContain("id=""btnSkip""", html)

        ' With an empty argument to Url, the patient strip is gone and the Prev and Skip buttons
        ' appear instead.
        html = browser.Get(visit.Url("")).Html
        Assert.DoesNotContain("id=""PatientInfo""", html)
        Assert.Contains("id=""btnPrev""", html)
        Assert.Contains("id=""btnSkip""", html)
    End Sub

    <Fact>
    Public Sub FillsTheVisitsLatestRequestOrTheOneNamed()
        Dim visit As New Visit()
        Dim first As Long = visit.AddRequest(61.5D)
        Dim latest As Long = visit.AddRequest(70)
        Dim browser As Site = Site.SignedIn()

        Dim form As Form = browser.Get(visit.Url())
        ' GetPrescriptions returns the newest request first, so the higher DP_SLNO is the one
        ' loaded.
        Assert.Equal(latest.ToString(), form.Value("hidDPSlno"))
        Assert.Equal("70", form.Value("txt_dryweight"))
        ' The page shows dates as day/month/year.
        Assert.Equal("02/12/2026", form.Value("txt_StartDate"))
        Assert.Equal("Twice a week", form.Value("txt_frequency"))
        Assert.Equal("Haemodialysis", form.Value("txt_dialysisType"))
        Assert.Equal("Bicarbonate", form.Value("txt_dialysateType"))
        ' An empty DPSLNO is treated like no DPSLNO at all.
        Assert.Equal(latest.ToString(), browser.Get(visit.Url() & "&DPSLNO=").Value("hidDPSlno"))

        form = browser.Get(visit.Url() & "&DPSLNO=" & first)
        Assert.Equal(first.ToString(), form.Value("hidDPSlno"))
        Assert.Equal("61.5", form.Value("txt_dryweight"))
    End Sub

    <Fact>
    Public Sub ListsThePatientsPreviousRequests()
        Dim visit As New Visit()
        Dim browser As Site = Site.SignedIn()
        Assert.DoesNotContain("Previous Requests", browser.Get(visit.Url()).Html)

        Dim ofVisit As Long = visit.AddRequest()
        Dim direct As Long = visit.AddRequest(ofVisit:=False, reqDate:=Nothing)
        Dim html As String = browser.Get(visit.Url()).Html
        Assert.Contains("Previous Requests(2)", html)
        ' A request of the visit is shown with its request date and doctor.
        Assert.Matches($"<li [^>]*data-opnkey=""{visit.OpnKey}""[^>]*data-dpslno=""{ofVisit}""><span class='DClass'>01/12/2026</span> <span class='DDClass'>-Dr.Test Doctor</span></li>", html)
        ' A request with no consultation is shown with data-opnkey 0 and "Direct Visit" in place
        ' of a date.
        Assert.Matches($"<li [^>]*data-opnkey=""0""[^>]*data-dpslno=""{direct}""><span class='DClass'>Direct Visit</span>", html)
    End Sub

    <Fact>
    Public Sub TicksThePatientsCommorbidities()
        Dim visit As New Visit()
        Site.Sql("INSERT INTO PATIENT_COMMORBIDITIES VALUES (@p0, 'DM', 'Y', 'U1'), (@p0, 'HTN', 'N', 'U1')", visit.PtNo)
        ' HTN is stored as 'N', so only DM comes back ticked.
        Assert.Equal({"DM"}, Site.SignedIn().Get(visit.Url()).TickedCommorbidities())
    End Sub

    <Fact>
    Public Sub LocksAClosedConsultationOrAScheduledRequest()
        Dim browser As Site = Site.SignedIn()
        ' Visit("C") is a closed consultation, for which IsEditable returns False.
        Assert.Contains(LockScript, browser.Get(New Visit("C").Url()).Html)

        Dim visit As New Visit()
        visit.AddRequest()
        Assert.DoesNotContain(LockScript, browser.Get(visit.Url()).Html)
        Site.Sql("INSERT INTO DIALYSIS_SCHEDULES (DP_SLNO, DSD_DATE) SELECT DP_SLNO, '2026-12-20' FROM DIALYSIS_REQUESTS WHERE PT_NO = @p0", visit.PtNo)
        ' Once a session is scheduled, the form locks but re-enables New, so a fresh request can
        ' still be started.
        Assert.Contains(LockScript & "$('#btnNew').removeAttr('disabled');", browser.Get(visit.Url()).Html)
    End Sub

    ''' <summary>A partial postback writes back only what stands inside the panel's element.</summary>
    <Fact>
    Public Sub KeepsTheButtonsAndVisitFieldsInsideTheirPanel()
        Dim html As String = Site.SignedIn().Get(New Visit().Url()).Html
        Dim panel As Integer = html.IndexOf("<div id=""updatepanel2""")
        For Each id As String In {"btSave", "hdndpSlno", "hdnopnkey", "hidVscslno", "hidDocode", "hidPhysioCode", "hidRequestOPIP"}
            Dim depth As Integer = 0
            ' This counts opening and closing div tags from the panel's start up to the field. The
            ' panel's own div makes the depth 1, and any point where the depth reaches 0 means the
            ' panel closed before the field.
            For Each tag As Match In Regex.Matches(html.Substring(panel, html.IndexOf($"id=""{id}""") - panel), "</?div\b")
                depth += If(tag.Value = "<div", 1, -1)
                Assert.True(depth > 0, id & " stands after updatepanel2's element ends")
            Next
        Next
    End Sub

    <Fact>
    Public Sub SendsABrowserWithNoSignInToTheSignIn()
        Dim visit As New Visit()
        Dim response = New Site().Client.GetAsync(visit.Url()).Result
        Assert.Equal("/SignIn.aspx", response.RequestMessage.RequestUri.AbsolutePath)
        ' The sign-in form's hidden ReturnUrl holds the address attribute-encoded, so & appears as
        ' &amp;.
        Assert.Contains("name=""ReturnUrl"" value=""" & visit.Url().Replace("&", "&amp;") & """", response.Content.ReadAsStringAsync().Result)
    End Sub
End Class
