Imports System.IO
Imports System.Globalization
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Class Dialysis_DialysisRequest
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


    ''' <summary>
    ''' Dialysis prescription object for the current request. FillDialysisDTO fills it from the
    ''' form, query string and session, and btSave_ServerClick passes it to SaveDialysisPresc.
    ''' ASP.NET builds a new page object for every request, so nothing in it carries over between
    ''' postbacks.
    ''' </summary>
    Dim objDialysisdto As New Cylaza.Mediware.CAS.Core.Dialysis()
    ''' <summary>
    ''' Business object used only by btSave_ServerClick to save the prescription. The other methods
    ''' create their own DialysisBLL instances for reads.
    ''' </summary>
    Dim objDialysisBLL As New Cylaza.Mediware.CAS.Domain.DialysisBLL
    Dim _opConsultBll As New Cylaza.Mediware.CAS.Domain.OpConsultBLL
    ''' <summary>
    ''' Kept in ViewState so the mode survives postbacks. It is set to "Add" on first load and by
    ''' ClearControls, and to "Edit" by FillControls. Save passes the last value to
    ''' SaveDialysisPresc together with hidDPSlno.
    ''' </summary>
    Public Property Pagemode As String
        Get
            Return ViewState("Pagemode")
        End Get
        Set(ByVal value As String)
            ViewState("Pagemode") = value
        End Set
    End Property
    ''' <summary>
    ''' On first load this is replaced by the OP consultation when OPIP is "OP". On every postback
    ''' it starts as a fresh instance until FillDialysisDTO reloads it, so any OpnKey read from it
    ''' before that point is only the fresh instance's value.
    ''' </summary>
    Private _opConsulDto As New Cylaza.Mediware.CAS.Core.OpConsultDto
    Private _ipConsultDto As New Cylaza.Mediware.CAS.Core.IPConsultDto
    Private _ipConsultBll As New Cylaza.Mediware.CAS.Domain.IPConsultBLL
    ''' <summary>
    ''' Working buffer for the patient address built in Page_Load. Each build resets it when the
    ''' first address line is tested.
    ''' </summary>
    Dim Add As String = ""

    ''' <summary>
    ''' Runs the session check first. On the first request it copies query values into hidden
    ''' fields, loads the consultation, prepares the form and fills it. The patient banner block
    ''' runs on every request, and the client scripts are registered last.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim gen As New GenFunction()
        gen.CheckSession()

        If Not IsPostBack Then

            ' Query values are copied into hidden fields so postbacks can still read them.
            ' DisableControls reads hidDocode and hidVscslno, FillDialysisDTO reads hidVscslno,
            ' and LoadPrescDiv reads hidDPSlno.
            hidDocode.Value = Request("DoCode")
            hidVscslno.Value = Request("visitno")
            hidDPSlno.Value = Request("DPSLNO")
            Pagemode = "Add"
            If Request("OPIP") = "OP" Then
                _opConsulDto = _opConsultBll.GetOpConsultation(hidVscslno.Value, Request("Pt_No"), hidDocode.Value, "N")
                ' The consultation key is kept in a hidden field for btnLoad_ServerClick and
                ' DisableControls, which read it on later postbacks. It is set only for OP
                ' requests, so for IP requests the field keeps whatever the markup or client gives
                ' it.
                hdnopnkey.Value = _opConsulDto.OpnKey
            ElseIf Request("OPIP") = "IP" Then
                _ipConsultDto = _ipConsultBll.GetIPConsultation(Request("IpNo"))
            End If
            hidRequestOPIP.Value = Request("OPIP")

            ' The patient banner appears only when a Module value of "DD" is supplied. Any other
            ' non-empty Module value leaves the banner as the markup declares it.
            If Not IsNothing(Request("Module")) Then

                If Request("Module") = "DD" Then

                    Me.PatientInfo.Visible = True
                    Dim dtPatientDetails As DataTable
                    Dim objPatientBll As New Cylaza.Mediware.CAS.Domain.PatientBLL
                    dtPatientDetails = objPatientBll.GetPatientById(Request("Pt_No"), "", "", "", "")

                    If Not IsNothing(dtPatientDetails) Then
                        If dtPatientDetails.Rows.Count > 0 Then
                            lblid.InnerText = dtPatientDetails.Rows(0)("PT_NO").ToString().Trim()
                            lblname.InnerText = dtPatientDetails.Rows(0)("PTC_TITLE").ToString().Trim() & " " & dtPatientDetails.Rows(0)("PTC_PTNAME").ToString().Trim()
                            lblAge.InnerText = GetGender(dtPatientDetails.Rows(0)("PTC_SEX")) + "/" + dtPatientDetails.Rows(0)("PtAge").ToString().Trim()
                            ' Each non-blank address line is appended with a trailing comma, and
                            ' blank lines add nothing. For example, lines "12 Main", "", "Town",
                            ' "" build "12 Main,Town,", which TrimEnd turns into "12 Main,Town".
                            If dtPatientDetails.Rows(0)("PTC_PRADD1").ToString().Trim() <> "" Then
                                Add = dtPatientDetails.Rows(0)("PTC_PRADD1").ToString().Trim() + ","
                            Else
                                Add = ""
                            End If
                            If dtPatientDetails.Rows(0)("PTC_PRADD2").ToString().Trim() <> "" Then
                                Add = Add + dtPatientDetails.Rows(0)("PTC_PRADD2").ToString().Trim() + ","
                            Else
                                Add = Add & ""
                            End If
                            If dtPatientDetails.Rows(0)("PTC_PRADD3").ToString().Trim() <> "" Then
                                Add = Add + dtPatientDetails.Rows(0)("PTC_PRADD3").ToString().Trim() + ","
                            Else
                                Add = Add & ""
                            End If
                            If dtPatientDetails.Rows(0)("PTC_PRADD4").ToString().Trim() <> "" Then
                                Add = Add + dtPatientDetails.Rows(0)("PTC_PRADD4").ToString().Trim() + ","
                            Else
                                Add = Add & ""
                            End If

                            lbladd.InnerText = Add.TrimEnd(",")
                        End If
                    End If

                End If

            Else
                Me.PatientInfo.Visible = False
            End If

            ' The order matters. DisableControls needs hdnopnkey and hidVscslno, which are set
            ' above. LoadPreviousPrescriptions fills the fields. FillCheckboxList must bind the
            ' comorbidity items before LoadCommorbidities can tick any of them.
            DisableControls()
            ' For IP requests _opConsulDto is still the fresh instance, so the key passed here is
            ' that instance's OpnKey. Selection then depends on the DPSLNO query value.
            LoadPreviousPrescriptions(Me._opConsulDto.OpnKey, Request("DPSLNO"))
            FillCheckboxList()
            LoadCommorbidities()


        End If

        ' This block repeats the first-load banner logic on every request, including postbacks, so
        ' the labels are refilled each time. With a Module value present the previous and skip
        ' buttons are hidden. Without one they are shown and the banner is hidden.
        If Not IsNothing(Request("Module")) Then

            If Request("Module") = "DD" Then

                Me.PatientInfo.Visible = True
                Dim dtPatientDetails As DataTable
                Dim objPatientBll As New Cylaza.Mediware.CAS.Domain.PatientBLL
                dtPatientDetails = objPatientBll.GetPatientById(Request("Pt_No"), "", "", "", "")

                If Not IsNothing(dtPatientDetails) Then
                    If dtPatientDetails.Rows.Count > 0 Then
                        lblid.InnerText = dtPatientDetails.Rows(0)("PT_NO").ToString().Trim()
                        lblname.InnerText = dtPatientDetails.Rows(0)("PTC_TITLE").ToString().Trim() & " " & dtPatientDetails.Rows(0)("PTC_PTNAME").ToString().Trim()
                        lblAge.InnerText = GetGender(dtPatientDetails.Rows(0)("PTC_SEX")) + "/" + dtPatientDetails.Rows(0)("PtAge").ToString().Trim()
                        If dtPatientDetails.Rows(0)("PTC_PRADD1").ToString().Trim() <> "" Then
                            Add = dtPatientDetails.Rows(0)("PTC_PRADD1").ToString().Trim() + ","
                        Else
                            Add = ""
                        End If
                        If dtPatientDetails.Rows(0)("PTC_PRADD2").ToString().Trim() <> "" Then
                            Add = Add + dtPatientDetails.Rows(0)("PTC_PRADD2").ToString().Trim() + ","
                        Else
                            Add = Add & ""
                        End If
                        If dtPatientDetails.Rows(0)("PTC_PRADD3").ToString().Trim() <> "" Then
                            Add = Add + dtPatientDetails.Rows(0)("PTC_PRADD3").ToString().Trim() + ","
                        Else
                            Add = Add & ""
                        End If
                        If dtPatientDetails.Rows(0)("PTC_PRADD4").ToString().Trim() <> "" Then
                            Add = Add + dtPatientDetails.Rows(0)("PTC_PRADD4").ToString().Trim() + ","
                        Else
                            Add = Add & ""
                        End If

                        lbladd.InnerText = Add.TrimEnd(",")
                    End If
                End If

            End If
            btnPrev.Visible = False
            btnSkip.Visible = False
        Else
            btnPrev.Visible = True
            btnSkip.Visible = True
            Me.PatientInfo.Visible = False

        End If

        ' Both client calls are registered on every request, first load and postback alike, so the
        ' picker and control state are reapplied after each round trip.
        gen.RunScript(Me, "DrawPicker();")

        gen.RunScript(Me, "EnableControls();")

    End Sub
    ''' <summary>
    ''' Registers a script block under a key made from the current second plus a random number. This
    ''' lets several registrations in one request coexist, because the script manager keeps only the
    ''' first block for a given type and key. With addScriptTag set, the script is wrapped to run on
    ''' document ready.
    ''' </summary>
    Private Sub RunScript(Script As String, Optional addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

    ''' <summary>
    ''' Binds every comorbidity code to the checkbox list with CBC_CODE as the item value.
    ''' LoadCommorbidities matches on that value and FillDialysisDTO saves it.
    ''' </summary>
    Private Sub FillCheckboxList()

        Dim dtCommorbidities As New DataTable
        Dim CommorbiditiesBll As New Cylaza.Mediware.CAS.Domain.DialysisBLL

        dtCommorbidities = CommorbiditiesBll.GetCommorbidities()

        chkcommorbidities.DataSource = dtCommorbidities
        chkcommorbidities.DataTextField = "CBC_DESCRIPTION"
        chkcommorbidities.DataValueField = "CBC_CODE"
        chkcommorbidities.DataBind()
    End Sub
    ''' <summary>
    ''' Ticks each list item whose value equals a CBC_CODE in the patient's stored comorbidities,
    ''' comparing every row against every item. It never unticks anything, so earlier selections are
    ''' cleared by ClearControls, which LoadPreviousPrescriptions runs before this is called.
    ''' </summary>
    Sub LoadCommorbidities()

        Dim dtCommorbidities As New DataTable
        Dim CommorbiditiesBll As New Cylaza.Mediware.CAS.Domain.DialysisBLL


        dtCommorbidities = CommorbiditiesBll.GetPatientCommorbidities(Request("Pt_No"))

        For Each dr As DataRow In dtCommorbidities.Rows

            For Each Litem As ListItem In chkcommorbidities.Items

                ' The DataRow value is an Object, so this equality is resolved at run time against
                ' the string item value.
                If dr("CBC_CODE") = Litem.Value Then
                    Litem.Selected = True
                End If

            Next
        Next


    End Sub
    ''' <summary>
    ''' Checks the required fields in a fixed order and stops at the first failure with a client
    ''' warning. It then builds the DTO, saves it, and on success reloads the form and the list of
    ''' previous requests.
    ''' </summary>
    Protected Sub btSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.ServerClick

        Dim gn As New GenFunction

        If txt_StartDate.Value.Trim = "" Then
            gn.RunScript(Me, "ShowError('Warning','Enter dialysis start date');", True)
            Exit Sub
        End If

        If txt_frequency.Value = "" Then
            gn.RunScript(Me, "ShowError('Warning','Select dialysis frequency.');", True)
            Exit Sub
        End If

        If txt_dryweight.Value = "" Then
            gn.RunScript(Me, "ShowError('Warning','Enter Dryweight');", True)
            Exit Sub
        End If

        ' Both the visible text and the hidden code must be present, which means the type must
        ' have been picked from the list. When either is missing the text is cleared, so a typed
        ' but unpicked value cannot remain.
        If txt_dialysisType.Value = "" Or hidDialysisType.Value.Trim = "" Then
            txt_dialysisType.Value = ""
            gn.RunScript(Me, "ShowError('Warning','Select dialysis type from list.');", True)
            txt_dialysisType.Focus()
            Exit Sub
        End If
        If txt_dialysateType.Value = "" Or hidDialysateType.Value.Trim = "" Then
            txt_dialysateType.Value = ""
            gn.RunScript(Me, "ShowError('Warning','Select Dialysate type from list.');", True)
            txt_dialysateType.Focus()
            Exit Sub
        End If
        ' FillDialysisDTO also reloads _opConsulDto. The save call receives that reloaded object,
        ' and the refresh at 234 reads its OpnKey.
        FillDialysisDTO()
        Dim bStatus As Boolean = objDialysisBLL.SaveDialysisPresc(_opConsulDto, objDialysisdto, Pagemode, hidDPSlno.Value)
        ' The button is disabled before the result is checked and re-enabled only on success.
        ' After a failed save it stays disabled in this response.
        btSave.Disabled = True
        If bStatus = True Then

            btSave.Disabled = False
            gn.RunScript(Me, "ShowError('Info','Data Saved Successfully');", True)
            ' The refresh uses the DPSLNO query value, not hidDPSlno. A DPSLNO given in the URL
            ' therefore selects that prescription again, and an empty one falls back to the
            ' consultation key.
            LoadPreviousPrescriptions(Me._opConsulDto.OpnKey, Request("DPSLNO"))
            LoadCommorbidities()
        Else

            gn.RunScript(Me, "ShowError('Error','Unable to save dialysis details.');", True)

        End If

    End Sub

    ''' <summary>
    ''' Loads the prescription chosen in the previous-requests list from the posted hidden fields
    ''' hdndpSlno and hdnopnkey. It then re-ticks the comorbidities and applies the edit lock,
    ''' scoped to that prescription.
    ''' </summary>
    Protected Sub btnLoad_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoad.ServerClick

        Dim DpSlno As String = hdndpSlno.Value

        ' This implicit conversion to Int64 needs hdnopnkey to hold a whole number; any other
        ' content makes the conversion throw.
        Dim OpnKey As Int64 = hdnopnkey.Value
        LoadPreviousPrescriptions(OpnKey, DpSlno)

        LoadCommorbidities()

        ' Passing "P" makes DisableControls send the selected prescription number, not an empty
        ' one, to the schedule status check.
        DisableControls("P")
    End Sub
    ''' <summary>
    ''' An empty message clears and hides the message box. Otherwise the message is written into it
    ''' as HTML, and when bAutoHide is set it fades out after 3000 ms.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)
        Dim gen As New GenFunction()
        Dim sScript As String
        If sMessage = "" Then
            sScript = "$('#divShowMessage').html('').hide();"
        Else
            sScript = "$('#divShowMessage').html('" & sMessage & "');$('#divShowMessage').show();"
            If bAutoHide Then sScript &= "$('#divShowMessage').delay(3000).fadeOut('slow');"
        End If
        gen.RunScript(Me, sScript)
    End Sub
    ''' <summary>
    ''' Fetches all prescriptions for the patient in the query string. When a prescription number is
    ''' given it picks by that number, otherwise by consultation key, and fills the form from the
    ''' newest match. With no match, or with neither key set, it clears the form. The
    ''' previous-requests list is always built from the full unfiltered table.
    ''' </summary>
    Sub LoadPreviousPrescriptions(ByVal opnKey As Int64, ByVal DpSlno As String)

        Dim _dtPresc As DataTable
        Dim bll As Cylaza.Mediware.CAS.Domain.DialysisBLL
        Dim _dtPrevPresc As DataTable

        Dim dtFilteredPres As DataTable
        bll = New Cylaza.Mediware.CAS.Domain.DialysisBLL
        _dtPrevPresc = Nothing

        _dtPresc = bll.GetPrescriptions(0, Request("Pt_No"), 0)

        ' Val turns an empty or non-numeric DpSlno into 0. For example, opnKey 0 with DpSlno ""
        ' clears the form, while opnKey 5 with DpSlno "" filters by OPN_KEY=5.
        If opnKey > 0 OrElse Val(DpSlno) > 0 Then
            ' VB treats a Nothing string as equal to "", so an empty DpSlno also takes the OPN_KEY
            ' branch. Only a non-empty number filters by DP_SLNO.
            If DpSlno <> Nothing Then
                ' The length test runs before copying because CopyToDataTable throws on an empty
                ' row set. The DP_SLNO DESC sort puts the highest number in row 0, which is the
                ' only row FillControls reads.
                If _dtPresc.Select("DP_SLNO=" & DpSlno & "", "").Length > 0 Then
                    dtFilteredPres = _dtPresc.Select("DP_SLNO=" & DpSlno & "", "DP_SLNO DESC").CopyToDataTable()
                    _dtPrevPresc = dtFilteredPres
                End If

            Else

                If _dtPresc.Select("OPN_KEY=" & opnKey & "", "").Length > 0 Then
                    dtFilteredPres = _dtPresc.Select("OPN_KEY=" & opnKey & "", "DP_SLNO DESC").CopyToDataTable()
                    _dtPrevPresc = dtFilteredPres
                End If

            End If


            If Not _dtPrevPresc Is Nothing AndAlso _dtPrevPresc.Rows.Count > 0 Then
                ' ClearControls runs before FillControls so fields the row leaves untouched, such
                ' as comorbidity ticks, do not keep values from an earlier prescription.
                ClearControls()
                Me.FillControls(_dtPrevPresc)
            Else
                ClearControls()
            End If

        Else
            '' For no entries
            ClearControls()
        End If

        ' The full table is passed here, not the filtered one. hidDPSlno has already been set by
        ' FillControls or cleared by ClearControls, so the highlighted entry matches the form.
        If Not _dtPresc Is Nothing AndAlso _dtPresc.Rows.Count > 0 Then
            Me.LoadPrescDiv(_dtPresc)
        Else
            Me.lblPresc.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Builds the HTML popup that lists every prescription with its request date and doctor. Each
    ''' list item carries data attributes for the visit, consultation key, patient, doctor and
    ''' prescription number. The item whose DP_SLNO equals hidDPSlno gets the active class.
    ''' </summary>
    Public Sub LoadPrescDiv(_dtPresc As DataTable)
        Dim I As Integer
        Dim gen As New GenFunction
        Dim sTempReqDate As String
        Dim sDiv As String = ""
        Dim _DataAttributes As String = ""
        Dim _ReqDate As String = ""
        Dim sCaption As String = ""
        Try
            ' The label shows the row count. For example, three rows give "Previous Requests(3)".
            Me.lblPresc.InnerHtml = "Previous Requests" & "(" & _dtPresc.Rows.Count & ")"
            Me.lblPresc.Visible = True
            gen.RunScript(Me, "$('#btnPrescList').css('display','block');", True)
            sDiv = "<ul style='padding-left: 0px; margin-top: 0px;'>"
            sDiv = "<h2 style='margin: 0px;padding: 5px;color: white;font-size: 14px;margin-bottom:4px;background-color:  rgb(16, 144, 216);'>"
            sDiv &= "Choose  Entry date"
            sDiv &= "<img id='btnClosePresc' src='../Img/whiteclose.png' style='cursor: pointer;"
            sDiv += "float: right; background-color: red;margin:-2px' /></h2>"
            sDiv &= "<ul id='demo' style='padding-left: 0px; margin-top: 0px;overflow-y:auto;height:160px !important'>"

            For I = 0 To _dtPresc.Rows.Count - 1

                _DataAttributes = ""
                ' Visit number and visit date attributes are written only for rows that have a
                ' consultation key.
                If Not IsDBNull(_dtPresc.Rows(I)("OPN_KEY")) Then
                    _DataAttributes &= DataAttribute("data-visitno", IIf(IsDBNull(_dtPresc.Rows(I)("VSC_SLNO")), "", _dtPresc.Rows(I)("VSC_SLNO")))
                    _DataAttributes &= DataAttribute("data-visitdate", IIf(IsDBNull(_dtPresc.Rows(I)("VSD_DATE")), "", _dtPresc.Rows(I)("VSD_DATE")))
                End If

                ' A missing consultation key is written as "0", so every list item carries a
                ' numeric data-opnkey.
                _DataAttributes &= DataAttribute("data-opnkey", IIf(IsDBNull(_dtPresc.Rows(I)("OPN_KEY")), "0", _dtPresc.Rows(I)("OPN_KEY")))
                _DataAttributes &= DataAttribute("data-ptno", IIf(IsDBNull(_dtPresc.Rows(I)("PT_NO")), "", _dtPresc.Rows(I)("PT_NO")))
                _DataAttributes &= DataAttribute("data-DoCode", IIf(IsDBNull(_dtPresc.Rows(I)("DO_CODE")), "", _dtPresc.Rows(I)("DO_CODE")))
                _DataAttributes &= DataAttribute("data-dpslno", IIf(IsDBNull(_dtPresc.Rows(I)("DP_SLNO")), "", _dtPresc.Rows(I)("DP_SLNO")))

                If hidDPSlno.Value <> "" Then
                    ' The hidden string is compared with the row value at run time. For example,
                    ' "12" matches a DP_SLNO of 12, and an empty hidden field skips the test so no
                    ' item is highlighted.
                    If hidDPSlno.Value = IIf(IsDBNull(_dtPresc.Rows(I)("DP_SLNO")), "", _dtPresc.Rows(I)("DP_SLNO")) Then
                        sDiv &= " <li class='IPMenuActive' " & _DataAttributes & ">"
                    Else
                        sDiv &= " <li " & _DataAttributes & ">"
                    End If

                Else
                    sDiv &= " <li " & _DataAttributes & ">"

                End If

                If Not IsDBNull(_dtPresc.Rows(I)("DPD_REQDATE")) Then
                    _ReqDate = gen.GetDateString(CDate(_dtPresc.Rows(I)("DPD_REQDATE")), "dd/MM/yyyy")
                Else
                    _ReqDate = ""
                End If

                ' Rows with no request date are labelled "Direct Visit".
                If _ReqDate = "" Then _ReqDate = "Direct Visit"

                ' The date and doctor name are HTML-encoded before they are concatenated into the
                ' markup.
                sDiv &= "<span class='DClass'>" & HttpUtility.HtmlEncode(_ReqDate) & "</span> "

                sDiv &= "<span class='DDClass'>-Dr." & HttpUtility.HtmlEncode(Convert.ToString(IIf(IsDBNull(_dtPresc.Rows(I)("DOC_NAME")), "", _dtPresc.Rows(I)("DOC_NAME")))) & "</span>"
                sDiv &= "</li>"

            Next
            sDiv &= "</ul>"
            ' The list is assigned only after the loop finishes. If an exception is thrown,
            ' PrescDateDiv keeps its previous content while the label above has already been
            ' updated.
            Me.PrescDateDiv.InnerHtml = sDiv
        Catch ex As Exception
            gen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Returns one attribute with a leading space and an encoded value. For example, name
    ''' "data-ptno" and value 42 give  data-ptno="42". A DBNull or Nothing value converts to an
    ''' empty string.
    ''' </summary>
    Private Shared Function DataAttribute(ByVal name As String, ByVal value As Object) As String
        Return " " & name & "=""" & HttpUtility.HtmlAttributeEncode(Convert.ToString(value)) & """"
    End Function
    ''' <summary>
    ''' Fills the form from the first row of the given table and switches the page to "Edit". DBNull
    ''' values become empty fields or unchecked boxes.
    ''' </summary>
    Sub FillControls(ByVal _dtPrevPresc As DataTable)

        Dim gen As New GenFunction

        Dim _drPresc As DataRow = _dtPrevPresc.Rows(0)
        Pagemode = "Edit"

        If Not IsDBNull(_drPresc("DPD_STARTDATE")) Then
            txt_StartDate.Value = gen.GetDateString(CDate(_drPresc("DPD_STARTDATE")), "dd/MM/yyyy")
        Else
            txt_StartDate.Value = String.Empty
        End If

        ' The edited row's number is kept so LoadPrescDiv can highlight it and the save call
        ' receives it.
        hidDPSlno.Value = IIf(Not IsDBNull(_drPresc("DP_SLNO")), _drPresc("DP_SLNO"), "")
        txt_frequency.Value = IIf(Not IsDBNull(_drPresc("DFC_DESC")), _drPresc("DFC_DESC"), "")
        hidDialFrequency.Value = IIf(Not IsDBNull(_drPresc("DF_CODE")), _drPresc("DF_CODE"), "")
        txt_dryweight.Value = IIf(Not IsDBNull(_drPresc("DPN_DRYWEIGHT")), _drPresc("DPN_DRYWEIGHT"), "")
        txt_dialysateType.Value = IIf(Not IsDBNull(_drPresc("DTC_DESC")), _drPresc("DTC_DESC"), "")
        hidDialysateType.Value = IIf(Not IsDBNull(_drPresc("DT_CODE")), _drPresc("DT_CODE"), "")
        txt_duration.Value = IIf(Not IsDBNull(_drPresc("DPN_DURATION")), _drPresc("DPN_DURATION"), "")
        ' Checkboxes are ticked only for an exact "Y". DBNull and any other value leave them
        ' unchecked.
        If Not IsDBNull(_drPresc("PRC_HEPARENMODEL")) AndAlso _drPresc("PRC_HEPARENMODEL") = "Y" Then
            chkHeparinYes.Checked = True
        Else
            chkHeparinYes.Checked = False
        End If

        txt_AntiCoag.Value = IIf(Not IsDBNull(_drPresc("ACC_DESC")), _drPresc("ACC_DESC"), "")
        hidAnticoagulant.Value = IIf(Not IsDBNull(_drPresc("AC_CODE")), _drPresc("AC_CODE"), "")
        hidAntiCoagType.Value = IIf(Not IsDBNull(_drPresc("AC_TYCODE")), _drPresc("AC_TYCODE"), "")
        txt_AntiCoagType.Value = IIf(Not IsDBNull(_drPresc("ACC_TYPE")), _drPresc("ACC_TYPE"), "")
        ' The anticoagulant type field is enabled only when an anticoagulant is present. It is
        ' never disabled again here.
        If txt_AntiCoag.Value <> "" Then
            txt_AntiCoagType.Disabled = False
        End If


        ' Numeric fields are shown only when positive. For example, a PRN_DOSAGE of 0 or DBNull
        ' leaves the box empty, while 2.5 shows 2.5.
        txt_Dosage.Value = IIf(Not IsDBNull(_drPresc("PRN_DOSAGE")) AndAlso _drPresc("PRN_DOSAGE") > 0, _drPresc("PRN_DOSAGE"), "")
        txt_Infusion.Value = IIf(Not IsDBNull(_drPresc("PRN_INFUICION")) AndAlso _drPresc("PRN_INFUICION") > 0, _drPresc("PRN_INFUICION"), "")
        txt_bloodflowrate.Value = IIf(Not IsDBNull(_drPresc("PRN_PUMPSPEED")) AndAlso _drPresc("PRN_PUMPSPEED") > 0, _drPresc("PRN_PUMPSPEED"), "")
        txt_dialysateflowrate.Value = IIf(Not IsDBNull(_drPresc("PRN_DIALYSATE")) AndAlso _drPresc("PRN_DIALYSATE") > 0, _drPresc("PRN_DIALYSATE"), "")

        If Not IsDBNull(_drPresc("DPC_HBV")) AndAlso _drPresc("DPC_HBV") = "Y" Then
            chkHBV.Checked = True
        Else
            chkHBV.Checked = False
        End If
        If Not IsDBNull(_drPresc("DPC_HCV")) AndAlso _drPresc("DPC_HCV") = "Y" Then
            chkHCV.Checked = True
        Else
            chkHCV.Checked = False
        End If
        If Not IsDBNull(_drPresc("DPC_HIV")) AndAlso _drPresc("DPC_HIV") = "Y" Then
            chkHIV.Checked = True
        Else
            chkHIV.Checked = False
        End If
        If Not IsDBNull(_drPresc("DPC_HBSAB")) AndAlso _drPresc("DPC_HBSAB") = "Y" Then
            chkHBsAb.Checked = True
        Else
            chkHBsAb.Checked = False
        End If


        ' Only "N", "A" and "C" change the dropdown. Any other stored status leaves its current
        ' selection in place.
        If Not IsDBNull(_drPresc("DVC_PATIENTSTATUS")) Then
            Select Case _drPresc("DVC_PATIENTSTATUS")
                Case "N"
                    ddlPatStatus.SelectedValue = "N"
                Case "A"
                    ddlPatStatus.SelectedValue = "A"
                Case "C"
                    ddlPatStatus.SelectedValue = "C"
            End Select
        End If

        txtRemarks.Value = IIf(Not IsDBNull(_drPresc("PRC_REMARK")), _drPresc("PRC_REMARK"), "")

        ' A date column must be both non-null and non-blank before it is parsed and formatted as
        ' dd/MM/yyyy. Otherwise the field is cleared.
        If Not IsDBNull(_drPresc("DPD_HBV_DATE")) Then
            If (_drPresc("DPD_HBV_DATE").ToString().Trim().Length > 0) Then
                txtHbsAgDate.Value = gen.GetDateString(CDate(_drPresc("DPD_HBV_DATE")), "dd/MM/yyyy")
            Else
                txtHbsAgDate.Value = ""
            End If
        Else
            txtHbsAgDate.Value = ""
        End If
        If Not IsDBNull(_drPresc("DPD_HCV_DATE")) Then
            If (_drPresc("DPD_HCV_DATE").ToString().Trim().Length > 0) Then
                txthcvDate.Value = gen.GetDateString(CDate(_drPresc("DPD_HCV_DATE")), "dd/MM/yyyy")
            Else
                txthcvDate.Value = ""
            End If
        Else
            txthcvDate.Value = ""
        End If


        If Not IsDBNull(_drPresc("DPD_HIV_DATE")) Then
            If (_drPresc("DPD_HIV_DATE").ToString().Trim().Length > 0) Then
                txtHivDate.Value = gen.GetDateString(CDate(_drPresc("DPD_HIV_DATE")), "dd/MM/yyyy")
            Else
                txtHivDate.Value = ""
            End If
        Else
            txtHivDate.Value = ""
        End If

        If Not IsDBNull(_drPresc("DPD_HBSAB_DATE")) Then
            If (_drPresc("DPD_HBSAB_DATE").ToString().Trim().Length > 0) Then
                txtHbsAbDate.Value = gen.GetDateString(CDate(_drPresc("DPD_HBSAB_DATE")), "dd/MM/yyyy")
            Else
                txtHbsAbDate.Value = ""
            End If
        Else
            txtHbsAbDate.Value = ""
        End If


        ' Dialysis Type
        Dim dtDialysisTypes As DataTable
        Dim TypeBLL As New Cylaza.Mediware.CAS.Domain.DialysisBLL

        ' The dialysis type description is looked up by code in the full type list. Single quotes
        ' in the code are doubled so the filter expression stays valid.
        dtDialysisTypes = TypeBLL.GetDialysisTypes("")

        If Not IsDBNull(_drPresc("DTC_CODE")) Then
            Dim dtDialysisType() As DataRow = dtDialysisTypes.Select("[DTC_CODE]='" & _drPresc("DTC_CODE").ToString().Replace("'", "''") & "'")
            If Not IsNothing(dtDialysisType) Then
                If dtDialysisType.Count > 0 Then
                    txt_dialysisType.Value = dtDialysisType(0)("DTC_DESCRIPTION").ToString()
                Else
                    txt_dialysisType.Value = ""
                End If
            End If
        Else
            txt_dialysisType.Value = ""
        End If
        ' This is set even when DTC_CODE is DBNull, because DBNull.ToString returns an empty
        ' string.
        hidDialysisType.Value = _drPresc("DTC_CODE").ToString()

    End Sub
    ''' <summary>
    ''' Returns the form to "Add" mode and empties every field, hidden code and prescription number.
    ''' It also unticks all comorbidities and registers the client date initialisation.
    ''' </summary>
    Sub ClearControls()
        Dim gen As New GenFunction
        Pagemode = "Add"
        txt_StartDate.Value = String.Empty
        gen.RunScript(Me, "InitialiseDate();", True)
        txt_frequency.Value = String.Empty
        hidDialFrequency.Value = String.Empty
        txt_dryweight.Value = String.Empty
        txt_dialysateType.Value = String.Empty
        hidDialysateType.Value = String.Empty
        txt_duration.Value = String.Empty
        chkHeparinYes.Checked = False
        txt_AntiCoag.Value = String.Empty
        hidAnticoagulant.Value = String.Empty
        hidAntiCoagType.Value = String.Empty
        txt_AntiCoagType.Value = String.Empty
        txt_Dosage.Value = String.Empty
        txt_Infusion.Value = String.Empty
        txt_bloodflowrate.Value = String.Empty
        txt_dialysateflowrate.Value = String.Empty
        chkHBV.Checked = False
        chkHCV.Checked = False
        chkHIV.Checked = False
        chkHBsAb.Checked = False

        txtRemarks.Value = String.Empty


        txtHbsAbDate.Value = String.Empty
        txtHbsAgDate.Value = String.Empty
        txthcvDate.Value = String.Empty
        txtHivDate.Value = String.Empty
        hidDPSlno.Value = String.Empty

        For Each litem As ListItem In chkcommorbidities.Items

            litem.Selected = False


        Next
        txt_dialysisType.Value = String.Empty

    End Sub

    ''' <summary>
    ''' Builds the DTO to save from the form, the query string and the session. It also reloads the
    ''' OP consultation and stamps it with the query values, because SaveDialysisPresc receives both
    ''' objects.
    ''' </summary>
    Sub FillDialysisDTO()

        Dim gen As New GenFunction
        Dim BLL As New Cylaza.Mediware.CAS.Domain.OpConsultBLL
        objDialysisdto.DocCode = Request("DoCode")
        objDialysisdto.PatientNo = Request("Pt_No")
        objDialysisdto.DPslno = Request("DPSLNO")

        _opConsulDto = BLL.GetOpConsultation(hidVscslno.Value, objDialysisdto.PatientNo, objDialysisdto.DocCode, "N")

        ' When the lookup returns Nothing, the prescription's consultation key is set to 0.
        If Not IsNothing(_opConsulDto) Then
            objDialysisdto.OPNKey = _opConsulDto.OpnKey
        Else
            objDialysisdto.OPNKey = 0
        End If

        _opConsulDto.DoctorCode = Request("DoCode")
        _opConsulDto.VisitSlNo = Request("visitno")
        _opConsulDto.PatientNo = Request("Pt_No")


        gen.ConvertToDate(Request("visitdate"), _opConsulDto.VisitDate, "dd/MM/yyyy")
        ' The hospital code comes from the session under "HoCode", which must be set at this
        ' point.
        objDialysisdto.MultiHospitalCode = Session("HoCode").ToString.Trim()

        If txt_StartDate.Value <> "" Then
            gen.ConvertToDate(txt_StartDate.Value, objDialysisdto.StartDate, "dd/MM/yyyy")
        End If
        objDialysisdto.EditDate = Date.Now
        If chkHBV.Checked = True Then
            objDialysisdto.HepatitisB = "Y"
        Else
            objDialysisdto.HepatitisB = "N"
        End If
        If chkHCV.Checked = True Then
            objDialysisdto.HepatitisC = "Y"
        Else
            objDialysisdto.HepatitisC = "N"
        End If
        If chkHIV.Checked = True Then
            objDialysisdto.HIV = "Y"
        Else
            objDialysisdto.HIV = "N"
        End If
        If chkHBsAb.Checked = True Then
            objDialysisdto.HBsAb = "Y"
        Else
            objDialysisdto.HBsAb = "N"
        End If
        objDialysisdto.PatientStatus = ddlPatStatus.SelectedItem.Value
        If txt_dryweight.Value() <> "" Then
            objDialysisdto.DryWeight = txt_dryweight.Value()
        End If
        ' Hidden codes are copied only when the matching visible text is non-empty. A code left
        ' behind after its text was cleared is therefore not saved.
        If txt_frequency.Value <> "" Then
            objDialysisdto.DialFrequency = hidDialFrequency.Value
        End If
        If txt_duration.Value() <> "" Then
            objDialysisdto.DialDuration = CType(txt_duration.Value(), Double)
        End If
        If chkHeparinYes.Checked = True Then
            objDialysisdto.HeparenModel = "Y"
        Else
            objDialysisdto.HeparenModel = "N"
        End If
        If txt_AntiCoag.Value <> "" Then
            objDialysisdto.AntiCoag = hidAnticoagulant.Value
        End If
        If txt_AntiCoagType.Value <> "" Then
            objDialysisdto.AntiCoagType = hidAntiCoagType.Value
        End If
        ' A blank dosage is saved as 0. Other blank numeric fields are not assigned and keep the
        ' DTO's own values.
        If txt_Dosage.Value() <> "" Then
            objDialysisdto.Dosage = txt_Dosage.Value()
        Else
            objDialysisdto.Dosage = 0
        End If
        If txt_Infusion.Value <> "" Then
            objDialysisdto.Infuicion = txt_Infusion.Value()
        End If
        If txt_dialysisType.Value <> "" Then
            objDialysisdto.DialysisType = hidDialysisType.Value
        End If
        If txt_dialysateType.Value <> "" Then
            objDialysisdto.DialysateType = hidDialysateType.Value
        End If
        If txtRemarks.InnerText <> "" Then
            ' Single quotes are removed from the remarks before saving.
            objDialysisdto.Remarks = txtRemarks.InnerText.Replace("'", "")
        End If
        If txt_dialysateflowrate.Value <> "" Then
            objDialysisdto.DialysateFlow = txt_dialysateflowrate.Value()
        End If
        If txt_bloodflowrate.Value <> "" Then
            objDialysisdto.PumpSpeed = txt_bloodflowrate.Value()
        End If
        Dim dtHbsAbDate As Date
        Dim dtHepBDate As Date
        Dim dtHepCDate As Date
        Dim dtHivDate As Date
        ' Each test date is parsed as dd/MM/yyyy when entered, and set to Nothing when blank.
        If txtHbsAgDate.Value <> "" Then
            gen.ConvertToDate(txtHbsAgDate.Value, dtHepBDate, "dd/MM/yyyy")
            objDialysisdto.HepBDate = dtHepBDate
        Else
            objDialysisdto.HepBDate = Nothing
        End If
        If txthcvDate.Value <> "" Then
            gen.ConvertToDate(txthcvDate.Value, dtHepCDate, "dd/MM/yyyy")
            objDialysisdto.HepCDate = dtHepCDate
        Else
            objDialysisdto.HepCDate = Nothing
        End If
        If txtHivDate.Value <> "" Then
            gen.ConvertToDate(txtHivDate.Value, dtHivDate, "dd/MM/yyyy")
            objDialysisdto.HivDate = dtHivDate
        Else
            objDialysisdto.HivDate = Nothing
        End If
        If txtHbsAbDate.Value <> "" Then
            gen.ConvertToDate(txtHbsAbDate.Value, dtHbsAbDate, "dd/MM/yyyy")
            objDialysisdto.HbsAbDate = dtHbsAbDate
        Else
            objDialysisdto.HbsAbDate = Nothing
        End If

        ' Every list item is added, ticked or not, as "Y" or "N". The save call therefore receives
        ' the state of every comorbidity, not just the selected ones.
        objDialysisdto.LstCommorbidities = New List(Of Cylaza.Mediware.CAS.Core.PatientCommorbidities)

        For Each litem As ListItem In chkcommorbidities.Items
            Dim objcommo As New Cylaza.Mediware.CAS.Core.PatientCommorbidities
            objcommo.CommorbidityCode = litem.Value
            objcommo.PatientNo = Request("Pt_No").Trim()
            If litem.Selected = True Then
                objcommo.CommStat = "Y"
            Else
                objcommo.CommStat = "N"
            End If
            objcommo.UserCode = Session("UserCode").ToString()
            objDialysisdto.LstCommorbidities.Add(objcommo)

        Next

        objDialysisdto.UserCode = Session("UserCode").ToString()
        objDialysisdto.VisitSlNo = Request("visitno")

        If (Request("VisitDate") IsNot Nothing) Then


            ' The visit date is parsed as dd/MM/yyyy first. If ConvertToDate reports failure,
            ' CDate parses it under the current culture, and the result is re-formatted
            ' invariantly and converted again.
            If gen.ConvertToDate(Request("VisitDate"), objDialysisdto.ReqDate, "dd/MM/yyyy") = False Then

                gen.ConvertToDate(CDate(Request("VisitDate")).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture), objDialysisdto.ReqDate, "dd/MM/yyyy")

            End If

        End If

    End Sub

    ''' <summary>
    ''' Clears the form into "Add" mode and rebuilds the previous-requests list from all of the
    ''' patient's prescriptions. It then re-enables every input on the client, undoing the lock that
    ''' DisableControls may have applied.
    ''' </summary>
    Protected Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ClearControls()

        Dim _dtPresc As DataTable
        Dim bll = New Cylaza.Mediware.CAS.Domain.DialysisBLL

        _dtPresc = bll.GetPrescriptions(0, Request("Pt_No"), 0)

        If Not _dtPresc Is Nothing Then
            If _dtPresc.Rows.Count > 0 Then
                LoadPrescDiv(_dtPresc)
            End If
        End If

        RunScript("$(document).ready(function() {    $('input, select,  textarea').removeAttr('disabled'); });")


    End Sub
    ''' <summary>
    ''' Maps the stored sex code to a label, and any code other than M, F or T gives "Other".
    ''' </summary>
    Private Function GetGender(ByVal GenderCode As String) As String
        Select Case GenderCode
            Case "M"
                Return "Male"
            Case "F"
                Return "Female"
            Case "T"
                Return "Transgender"
            Case "O"
                Return "Other"
            Case Else
                Return "Other"
        End Select
    End Function
    ''' <summary>
    ''' Locks every input on the client when IsEditable returns False for the visit, patient and
    ''' doctor. Otherwise it asks for the schedule status by patient, consultation key and, when
    ''' sFrom is "P", the selected prescription number. A status above 0 locks every input except
    ''' btnNew.
    ''' </summary>
    Private Sub DisableControls(Optional ByVal sFrom As String = "")
        Try
            Dim bll = New Cylaza.Mediware.CAS.Domain.OpConsultBLL
            If bll.IsEditable(hidVscslno.Value, Request("pt_no"), hidDocode.Value) = False Then
                RunScript("$(document).ready(function() {    $('input, select,  textarea').attr('disabled','disabled'); });")
            Else

                Dim SlNo As String = ""
                ' Val turns an empty or non-numeric hidden value into 0, so this conversion does
                ' not throw.
                Dim opnKey As Int64 = Val(hdnopnkey.Value)

                If sFrom = "P" Then
                    SlNo = hdndpSlno.Value
                End If

                Dim dialysisBll As New Cylaza.Mediware.CAS.Domain.DialysisBLL()
                Dim scheduleStatus As Integer = dialysisBll.GetDialysisScheduleStatus(Request("pt_no"), opnKey, SlNo)
                If scheduleStatus > 0 Then

                    RunScript("$(document).ready(function() {    $('input, select,  textarea').attr('disabled','disabled');$('#btnNew').removeAttr('disabled'); });")


                End If

            End If


        Catch ex As Exception
            ' Errors are logged and not rethrown, so the page continues with its controls left
            ' enabled.
            Dim gen As New GenFunction

            gen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try

    End Sub


End Class
