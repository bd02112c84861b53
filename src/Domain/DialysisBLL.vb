Imports System.Data
Imports Npgsql
Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Each read opens its own connection through Query, while SaveDialysisPresc holds one
    ''' connection and one transaction for every statement it runs, so a save either stores all its
    ''' rows or none.
    ''' </summary>
    Public Class DialysisBLL

        ''' <summary>The patient's dialysis requests, newest first, with the masters' descriptions. An
        ''' argument of 0 does not filter.</summary>
        Public Function GetPrescriptions(ByVal opnKey As Int64, ByVal ptNo As String, ByVal dpSlno As Int64) As DataTable
            ' The LEFT JOINs keep a request whose consultation, doctor or master row is missing,
            ' with those columns NULL. @p0 and @p2 each appear twice and bind the same value. For
            ' example, opnKey 0, ptNo "P1" and dpSlno 0 list all of P1's requests, while dpSlno 7
            ' narrows the list to request 7, and only if it is P1's. The dialysis type comes back
            ' as the code DTC_CODE alone, with no description.
            Return Query("SELECT R.DP_SLNO, R.OPN_KEY, C.VSC_SLNO, C.VSD_DATE, R.PT_NO, R.DO_CODE, D.DOC_NAME, R.DPD_REQDATE, " &
                "R.DPD_STARTDATE, R.DF_CODE, F.DFC_DESC, R.DPN_DRYWEIGHT, R.DT_CODE, T.DTC_DESC, R.DTC_CODE, R.DPN_DURATION, " &
                "R.PRC_HEPARENMODEL, R.AC_CODE, A.ACC_DESC, R.AC_TYCODE, AT.ACC_TYPE, R.PRN_DOSAGE, R.PRN_INFUICION, " &
                "R.PRN_PUMPSPEED, R.PRN_DIALYSATE, R.DPC_HBV, R.DPC_HCV, R.DPC_HIV, R.DPC_HBSAB, R.DPD_HBV_DATE, R.DPD_HCV_DATE, " &
                "R.DPD_HIV_DATE, R.DPD_HBSAB_DATE, R.DVC_PATIENTSTATUS, R.PRC_REMARK FROM DIALYSIS_REQUESTS R " &
                "LEFT JOIN OP_CONSULTATIONS C ON C.OPN_KEY = R.OPN_KEY LEFT JOIN DOCTORS D ON D.DO_CODE = R.DO_CODE " &
                "LEFT JOIN DIALYSIS_FREQUENCIES F ON F.DF_CODE = R.DF_CODE LEFT JOIN DIALYSATE_TYPES T ON T.DT_CODE = R.DT_CODE " &
                "LEFT JOIN ANTICOAGULANTS A ON A.AC_CODE = R.AC_CODE LEFT JOIN ANTICOAGULANT_TYPES AT ON AT.AC_TYCODE = R.AC_TYCODE " &
                "WHERE (@p0 = 0 OR R.OPN_KEY = @p0) AND R.PT_NO = @p1 AND (@p2 = 0 OR R.DP_SLNO = @p2) ORDER BY R.DP_SLNO DESC",
                opnKey, ptNo, dpSlno)
        End Function

        Public Function GetCommorbidities() As DataTable
            ' Lists every commorbidity, in code order. The form's checkbox list depends on that
            ' order.
            Return Query("SELECT CBC_CODE, CBC_DESCRIPTION FROM COMMORBIDITIES ORDER BY CBC_CODE")
        End Function

        ''' <summary>The codes of the patient's commorbidities marked Y.</summary>
        Public Function GetPatientCommorbidities(ByVal ptNo As String) As DataTable
            ' A commorbidity stored as 'N' is left out, just like one never stored.
            Return Query("SELECT CBC_CODE FROM PATIENT_COMMORBIDITIES WHERE PT_NO = @p0 AND PCC_STATUS = 'Y'", ptNo)
        End Function

        ''' <summary>The dialysis types whose description holds the text ("" gives all).</summary>
        Public Function GetDialysisTypes(ByVal text As String) As DataTable
            Return Lookup("DTC_CODE, DTC_DESCRIPTION FROM DIALYSIS_TYPES WHERE DTC_DESCRIPTION", text)
        End Function

        Public Function GetDialysisFrequencies(ByVal text As String) As DataTable
            ' Each master call passes text that ends at the description column, so Lookup can
            ' append the ILIKE match. The other lookups follow the same pattern.
            Return Lookup("DF_CODE, DFC_DESC FROM DIALYSIS_FREQUENCIES WHERE DFC_DESC", text)
        End Function

        Public Function GetDialysateTypes(ByVal text As String) As DataTable
            Return Lookup("DT_CODE, DTC_DESC FROM DIALYSATE_TYPES WHERE DTC_DESC", text)
        End Function

        Public Function GetAnticoagulants(ByVal text As String) As DataTable
            Return Lookup("AC_CODE, ACC_DESC FROM ANTICOAGULANTS WHERE ACC_DESC", text)
        End Function

        ''' <summary>The types of one anticoagulant whose description holds the text.</summary>
        Public Function GetAnticoagulantTypes(ByVal acCode As String, ByVal text As String) As DataTable
            ' acCode binds to @p1 because Lookup always puts the typed text at @p0 and appends the
            ' extra values after it. A missing acCode becomes NULL, AC_CODE = NULL matches no row,
            ' and the list comes back empty.
            Return Lookup("AC_TYCODE, ACC_TYPE FROM ANTICOAGULANT_TYPES WHERE AC_CODE = @p1 AND ACC_TYPE", text, acCode)
        End Function

        ''' <summary>Code and description of a master's rows, in order of description, whose description holds
        ''' the text: selectAndWhere names the columns, the table and the description to match.</summary>
        Private Function Lookup(ByVal selectAndWhere As String, ByVal text As String, ByVal ParamArray more() As Object) As DataTable
            ' Nothing becomes "" so the pattern is '%%', which matches every non-NULL description.
            ' Passed as NULL, it would match nothing.
            Dim values As New List(Of Object) From {If(text, "")}
            values.AddRange(more)
            ' ILIKE makes this a case-insensitive substring match, and ORDER BY 2 sorts by the
            ' description column. For example, "WEEK" matches "Once a week", "Thrice a week" and
            ' "Twice a week", in that order. A % or _ typed by the user still acts as a wildcard.
            Return Query("SELECT " & selectAndWhere & " ILIKE '%' || @p0 || '%' ORDER BY 2", values.ToArray())
        End Function

        ''' <summary>How many dialysis sessions are scheduled against request slNo, or, when slNo is "",
        ''' against the patient's requests of consultation opnKey.</summary>
        Public Function GetDialysisScheduleStatus(ByVal ptNo As String, ByVal opnKey As Int64, ByVal slNo As String) As Integer
            ' Nothing and "" both count the schedules by consultation instead of by request.
            Dim byRequest As Boolean = Not String.IsNullOrEmpty(slNo)
            ' Only the column name is chosen in code, from two fixed strings, and the value still
            ' goes in as a parameter. For example, slNo "12" counts the sessions of request 12,
            ' and slNo "" with opnKey 5 counts the sessions across all the patient's requests
            ' under consultation 5. A non-numeric slNo makes CLng throw.
            Dim table As DataTable = Query("SELECT COUNT(*) FROM DIALYSIS_SCHEDULES S JOIN DIALYSIS_REQUESTS R ON R.DP_SLNO = S.DP_SLNO " &
                "WHERE R.PT_NO = @p0 AND " & If(byRequest, "R.DP_SLNO", "R.OPN_KEY") & " = @p1", ptNo, If(byRequest, CLng(slNo), opnKey))
            ' COUNT(*) always returns exactly one row, so Rows(0) exists. CInt narrows the bigint
            ' count.
            Return CInt(table.Rows(0)(0))
        End Function

        ''' <summary>
        ''' Stores a request in one transaction: creates the visit's OP consultation first when it has none
        ''' (OpnKey 0), inserts the request ("Add") or updates request dpSlno ("Edit"), and stores the patient's
        ''' commorbidities. Returns False, after logging, when the database refuses.
        ''' </summary>
        Public Function SaveDialysisPresc(ByVal opConsult As OpConsultDto, ByVal dialysis As Dialysis, ByVal pageMode As String, ByVal dpSlno As String) As Boolean
            Try
                ' Leaving the Using block without Commit, as any exception does, disposes the
                ' transaction uncommitted and discards every statement, including a consultation
                ' just inserted.
                Using conn As NpgsqlConnection = Connect(), tx As NpgsqlTransaction = conn.BeginTransaction()
                    If opConsult.OpnKey = 0 Then
                        ' RETURNING hands the generated key to ExecuteScalar. An unset VisitDate
                        ' is still Date.MinValue and is stored as NULL.
                        opConsult.OpnKey = Command(conn, tx, "INSERT INTO OP_CONSULTATIONS (DO_CODE, VSC_SLNO, PT_NO, VSD_DATE) " &
                            "VALUES (@p0, @p1, @p2, @p3) RETURNING OPN_KEY", opConsult.DoctorCode, opConsult.VisitSlNo,
                            opConsult.PatientNo, DateOrNull(opConsult.VisitDate)).ExecuteScalar()
                        ' The new key is copied onto the request so the INSERT below links it to
                        ' this consultation.
                        dialysis.OPNKey = opConsult.OpnKey
                    End If

                    ' The columns and the values list must keep the same order, because the i-th
                    ' column binds to @p i. Adding a column means adding its value at the same
                    ' position; each list holds 25 entries.
                    Dim columns As New List(Of String) From {"DPD_STARTDATE", "DF_CODE", "DPN_DRYWEIGHT", "DTC_CODE", "DT_CODE",
                        "DPN_DURATION", "PRC_HEPARENMODEL", "AC_CODE", "AC_TYCODE", "PRN_DOSAGE", "PRN_INFUICION", "PRN_PUMPSPEED",
                        "PRN_DIALYSATE", "DPC_HBV", "DPC_HCV", "DPC_HIV", "DPC_HBSAB", "DPD_HBV_DATE", "DPD_HCV_DATE", "DPD_HIV_DATE",
                        "DPD_HBSAB_DATE", "DVC_PATIENTSTATUS", "PRC_REMARK", "USC_CODE", "DPD_EDITDATE"}
                    ' Picked codes go through CodeOrNull, so an unpicked code is stored as NULL.
                    ' Free-text fields go in as given. Empty nullable numbers and dates box to
                    ' Nothing, which Command binds as NULL. Only StartDate and, on insert, ReqDate
                    ' go through DateOrNull.
                    Dim values As New List(Of Object) From {DateOrNull(dialysis.StartDate), CodeOrNull(dialysis.DialFrequency),
                        dialysis.DryWeight, CodeOrNull(dialysis.DialysisType), CodeOrNull(dialysis.DialysateType), dialysis.DialDuration,
                        dialysis.HeparenModel, CodeOrNull(dialysis.AntiCoag), CodeOrNull(dialysis.AntiCoagType), dialysis.Dosage,
                        dialysis.Infuicion, dialysis.PumpSpeed, dialysis.DialysateFlow, dialysis.HepatitisB, dialysis.HepatitisC,
                        dialysis.HIV, dialysis.HBsAb, dialysis.HepBDate, dialysis.HepCDate, dialysis.HivDate, dialysis.HbsAbDate,
                        dialysis.PatientStatus, dialysis.Remarks, dialysis.UserCode, dialysis.EditDate}
                    Dim sql As String
                    ' Any pageMode other than "Edit" inserts a new request.
                    If pageMode = "Edit" Then
                        ' The indexed Select builds "DPD_STARTDATE = @p0, DF_CODE = @p1, ...".
                        ' With 25 columns, the WHERE clause uses @p25, whose value is added next.
                        sql = "UPDATE DIALYSIS_REQUESTS SET " & String.Join(", ", columns.Select(Function(c, i) c & " = @p" & i)) &
                            " WHERE DP_SLNO = @p" & columns.Count
                        ' A non-numeric dpSlno throws here, which ends in the Catch block and a
                        ' False return.
                        values.Add(CLng(dpSlno))
                    Else
                        ' The owner columns (consultation, patient, doctor, hospital and request
                        ' date) are written only on insert. An edit leaves them as stored.
                        columns.AddRange({"OPN_KEY", "PT_NO", "DO_CODE", "HO_CODE", "DPD_REQDATE"})
                        values.AddRange({dialysis.OPNKey, dialysis.PatientNo, dialysis.DocCode, dialysis.MultiHospitalCode, DateOrNull(dialysis.ReqDate)})
                        ' The placeholders run @p0 to @p29, in column order.
                        sql = "INSERT INTO DIALYSIS_REQUESTS (" & String.Join(", ", columns) & ") VALUES (" &
                            String.Join(", ", columns.Select(Function(c, i) "@p" & i)) & ")"
                    End If
                    ' Exactly one row must change. An edit whose DP_SLNO matches no row affects 0
                    ' rows, and the throw rolls back the consultation insert too.
                    If Command(conn, tx, sql, values.ToArray()).ExecuteNonQuery() <> 1 Then Throw New DataException("No dialysis request " & dpSlno)

                    ' Every entry, ticked "Y" or not "N", is upserted, so an unticked commorbidity
                    ' turns to N instead of being deleted. ON CONFLICT needs a unique index on
                    ' (PT_NO, CBC_CODE).
                    For Each commorbidity As PatientCommorbidities In dialysis.LstCommorbidities
                        Command(conn, tx, "INSERT INTO PATIENT_COMMORBIDITIES (PT_NO, CBC_CODE, PCC_STATUS, USC_CODE) VALUES (@p0, @p1, @p2, @p3) " &
                            "ON CONFLICT (PT_NO, CBC_CODE) DO UPDATE SET PCC_STATUS = EXCLUDED.PCC_STATUS, USC_CODE = EXCLUDED.USC_CODE",
                            commorbidity.PatientNo, commorbidity.CommorbidityCode, commorbidity.CommStat, commorbidity.UserCode).ExecuteNonQuery()
                    Next
                    ' The commit runs only after the request and all commorbidities succeeded.
                    tx.Commit()
                End Using
                Return True
            Catch ex As Exception
                ' Every exception, from connecting through committing, is logged under the user's
                ' code. It then ends as False instead of being rethrown, so the caller learns only
                ' that the save failed.
                Dim gen As New GenFunction
                gen.AddToLogFile("Method : SaveDialysisPresc , Exception: " + ex.Message, ex, dialysis.UserCode, "")
                Return False
            End Try
        End Function

        Private Shared Function DateOrNull(ByVal value As Date) As Object
            ' CObj makes the If expression an Object. Without it, the If would be typed Date and
            ' Nothing would turn back into Date.MinValue instead of becoming NULL.
            Return If(value = Date.MinValue, Nothing, CObj(value))
        End Function

        Private Shared Function CodeOrNull(ByVal code As String) As Object
            ' Both "" and Nothing become Nothing, which Command binds as NULL.
            Return If(String.IsNullOrEmpty(code), Nothing, code)
        End Function

    End Class

End Namespace
