Imports Xunit

''' <summary>Saving, editing, opening and starting dialysis requests through the form's postbacks.</summary>
Public Class RequestTests
    Private Const Saved As String = "ShowError('Info','Data Saved Successfully');"

    ''' <summary>The five fields Save asks for, as a user fills them and picks from the lists.</summary>
    Private Shared Function Filled(ByVal form As Form) As Form
        ' The txt fields hold the descriptions shown to the user. The hid fields hold the codes
        ' that picking from a list sets, and those codes are what gets stored.
        form.Fields("txt_StartDate") = "05/12/2026"
        form.Fields("txt_frequency") = "Twice a week"
        form.Fields("hidDialFrequency") = "F2"
        form.Fields("txt_dryweight") = "64.5"
        form.Fields("txt_dialysisType") = "Haemodialysis"
        form.Fields("hidDialysisType") = "HD"
        form.Fields("txt_dialysateType") = "Bicarbonate"
        form.Fields("hidDialysateType") = "BIC"
        Return form
    End Function

    Private Shared Function RequestCount(ByVal visit As Visit) As Long
        ' This counts every request of the patient, of any consultation.
        Return Site.Sql("SELECT COUNT(*) FROM DIALYSIS_REQUESTS WHERE PT_NO = @p0", visit.PtNo)
    End Function

    <Fact>
    Public Sub SavesANewRequestAndLoadsItBack()
        Dim visit As New Visit()
        Dim browser As Site = Site.SignedIn()
        Dim form As Form = Filled(browser.Get(visit.Url()))
        form.Fields("txt_duration") = "4"
        ' "on" is what a browser posts for a ticked checkbox.
        form.Fields("chkHeparinYes") = "on"
        form.Fields("txt_AntiCoag") = "Heparin"
        form.Fields("hidAnticoagulant") = "HEP"
        form.Fields("txt_AntiCoagType") = "Unfractionated heparin"
        form.Fields("hidAntiCoagType") = "UFH"
        form.Fields("txt_Dosage") = "2.5"
        form.Fields("txt_Infusion") = "10"
        form.Fields("txt_bloodflowrate") = "300"
        form.Fields("txt_dialysateflowrate") = "500"
        form.Fields("chkHCV") = "on"
        form.Fields("txthcvDate") = "03/11/2026"
        form.Fields("ddlPatStatus") = "C"
        form.Fields("txtRemarks") = "Stable on review"

        form = browser.Post(form, "btSave")
        Assert.Contains(Saved, form.Html)
        ' The row is found by its stored values. This shows the hospital and user codes come from
        ' the session and the request date from the visit.
        Dim dpSlno As Long = Site.Sql("SELECT DP_SLNO FROM DIALYSIS_REQUESTS WHERE PT_NO = @p0 AND OPN_KEY = @p1 AND HO_CODE = 'H1' " &
                                      "AND USC_CODE = 'U1' AND DPD_REQDATE = '2026-12-01' AND DPN_DRYWEIGHT = 64.5", visit.PtNo, visit.OpnKey)
        ' After saving, the page loads the new request back into the form.
        Assert.Equal(dpSlno.ToString(), form.Value("hidDPSlno"))
        Dim shown = {"txt_StartDate", "txt_frequency", "hidDialFrequency", "txt_dryweight", "txt_dialysisType", "hidDialysisType", "txt_dialysateType",
            "hidDialysateType", "txt_duration", "txt_AntiCoag", "hidAnticoagulant", "txt_AntiCoagType", "hidAntiCoagType", "txt_Dosage", "txt_Infusion",
            "txt_bloodflowrate", "txt_dialysateflowrate", "txthcvDate"}
        Assert.Equal({"05/12/2026", "Twice a week", "F2", "64.5", "Haemodialysis", "HD", "Bicarbonate", "BIC", "4", "Heparin", "HEP",
            "Unfractionated heparin", "UFH", "2.5", "10", "300", "500", "03/11/2026"}, shown.Select(Function(id) form.Value(id)))
        ' HBV was never ticked, so it must stay unticked after the reload.
        Assert.True(form.IsChecked("chkHeparinYes") And form.IsChecked("chkHCV") And Not form.IsChecked("chkHBV"))
        Assert.Contains("<option selected=""selected"" value=""C"">Chronic</option>", form.Html)
        Assert.Contains(">Stable on review</textarea>", form.Html)
        Assert.Contains("Previous Requests(1)", form.Html)
    End Sub

    <Fact>
    Public Sub SavingAVisitWithNoConsultationCreatesIt()
        Dim visit As New Visit()
        ' Without a consultation, GetOpConsultation returns OpnKey 0, so the save has to insert
        ' one first.
        Site.Sql("DELETE FROM OP_CONSULTATIONS WHERE OPN_KEY = @p0", visit.OpnKey)
        Dim browser As Site = Site.SignedIn()
        Assert.Contains(Saved, browser.Post(Filled(browser.Get(visit.Url())), "btSave").Html)
        ' The created consultation must carry the visit's number, doctor and date.
        Assert.Equal(1L, Site.Sql("SELECT COUNT(*) FROM DIALYSIS_REQUESTS R JOIN OP_CONSULTATIONS C ON C.OPN_KEY = R.OPN_KEY " &
                                  "WHERE R.PT_NO = @p0 AND C.VSC_SLNO = @p1 AND C.DO_CODE = @p2 AND C.VSD_DATE = '2026-12-01'", visit.PtNo, visit.VisitNo, visit.DoCode))
    End Sub

    <Fact>
    Public Sub EditsTheLoadedRequest()
        Dim visit As New Visit()
        Dim dpSlno As Long = visit.AddRequest()
        Dim browser As Site = Site.SignedIn()
        Dim form As Form = browser.Get(visit.Url())
        ' A second browser opens another visit in between. The edit must still follow the first
        ' form's own posted state.
        Site.SignedIn().Get(New Visit().Url())
        form.Fields("txt_dryweight") = "58"
        Assert.Contains(Saved, browser.Post(form, "btSave").Html)
        ' The count stays at 1 because the save updated the request instead of inserting another.
        Assert.Equal(1L, RequestCount(visit))
        Assert.Equal(58D, Site.Sql("SELECT DPN_DRYWEIGHT FROM DIALYSIS_REQUESTS WHERE DP_SLNO = @p0", dpSlno))
    End Sub

    <Fact>
    Public Sub OpensAPreviousRequestByItsNumber()
        Dim visit As New Visit()
        ' This request has no consultation and gets a session scheduled below, while the latest
        ' request, which is loaded first, stays unlocked.
        Dim first As Long = visit.AddRequest(55, ofVisit:=False)
        visit.AddRequest(70)
        Site.Sql("INSERT INTO DIALYSIS_SCHEDULES (DP_SLNO, DSD_DATE) VALUES (@p0, '2026-12-20')", first)
        Dim browser As Site = Site.SignedIn()
        Dim form As Form = browser.Get(visit.Url())
        Assert.DoesNotContain("attr('disabled','disabled')", form.Html)
        form.Fields("hdndpSlno") = first.ToString()
        ' "0" posts the request as a direct visit, the way the previous-requests list marks it.
        form.Fields("hdnopnkey") = "0"

        form = browser.Post(form, "btnLoad")
        Assert.Equal(first.ToString(), form.Value("hidDPSlno"))
        Assert.Equal("55", form.Value("txt_dryweight"))
        ' The loaded request is scheduled, so the form locks and leaves only New enabled.
        Assert.Contains("attr('disabled','disabled');$('#btnNew').removeAttr('disabled');", form.Html)
    End Sub

    <Fact>
    Public Sub NewRequestClearsTheForm()
        Dim visit As New Visit()
        visit.AddRequest()
        Dim browser As Site = Site.SignedIn()
        Dim form As Form = browser.Get(visit.Url())
        ' The New button is posted as a field carrying its caption, the way a browser sends the
        ' clicked submit button.
        form.Fields("btnNew") = "New Request [Alt+N]"

        form = browser.Post(form)
        Assert.Equal({"", "", "", ""}, {"hidDPSlno", "txt_dryweight", "txt_frequency", "txt_dialysisType"}.Select(Function(id) form.Value(id)))
        Assert.Contains("Previous Requests(1)", form.Html)
        ' The list of previous requests stays, and the form is unlocked for the new entry.
        Assert.Contains("$('input, select,  textarea').removeAttr('disabled');", form.Html)
    End Sub

    <Fact>
    Public Sub WarnsOfEachMissingFieldAndStoresNothing()
        Dim cases = {({"txt_StartDate"}, "Enter dialysis start date"), ({"txt_frequency"}, "Select dialysis frequency."), ({"txt_dryweight"}, "Enter Dryweight"),
                     ({"hidDialysisType"}, "Select dialysis type from list."), ({"txt_dialysateType"}, "Select Dialysate type from list.")}
        Dim visit As New Visit()
        Dim browser As Site = Site.SignedIn()
        For Each c In cases
            Dim form As Form = Filled(browser.Get(visit.Url()))
            ' Each case blanks one field on a freshly filled form. Blanking only hidDialysisType
            ' still warns, even with the type's text filled in.
            form.Fields(c.Item1(0)) = ""
            Assert.Contains("ShowError('Warning','" & c.Item2 & "');", browser.Post(form, "btSave").Html)
        Next
        ' None of the five refused posts stored a request.
        Assert.Equal(0L, RequestCount(visit))
    End Sub

    <Fact>
    Public Sub StoresEachCommorbidityTickedOrNot()
        Dim visit As New Visit()
        Dim browser As Site = Site.SignedIn()
        Dim form As Form = Filled(browser.Get(visit.Url()))
        form.Tick("DM")
        form.Tick("IHD")
        Assert.Equal({"DM", "IHD"}, browser.Post(form, "btSave").TickedCommorbidities())
        ' Unticked commorbidities are stored too, as N, because the save writes every entry of the
        ' list.
        Assert.Equal("CVA N,DM Y,HTN N,IHD Y", CStr(Site.Sql("SELECT STRING_AGG(CBC_CODE || ' ' || PCC_STATUS, ',' ORDER BY CBC_CODE) FROM PATIENT_COMMORBIDITIES WHERE PT_NO = @p0", visit.PtNo)))
    End Sub

    <Fact>
    Public Sub KeepsADosageWithNoDialysateFlowRate()
        Dim visit As New Visit()
        Dim browser As Site = Site.SignedIn()
        Dim form As Form = Filled(browser.Get(visit.Url()))
        form.Fields("txt_Dosage") = "3.5"
        Assert.Equal("3.5", browser.Post(form, "btSave").Value("txt_Dosage"))
        ' The dosage survives both the postback and a fresh load, even with the dialysate flow
        ' rate left empty.
        Assert.Equal("3.5", browser.Get(visit.Url()).Value("txt_Dosage"))
    End Sub

    <Fact>
    Public Sub AnswersARefusedSave()
        Dim visit As New Visit()
        Dim browser As Site = Site.SignedIn()
        Dim form As Form = Filled(browser.Get(visit.Url()))
        ' The database refuses the unknown code "NONE", so SaveDialysisPresc returns False.
        form.Fields("hidDialysisType") = "NONE"
        Assert.Contains("ShowError('Error','Unable to save dialysis details.');", browser.Post(form, "btSave").Html)
        ' The rollback leaves no request behind.
        Assert.Equal(0L, RequestCount(visit))
    End Sub
End Class
