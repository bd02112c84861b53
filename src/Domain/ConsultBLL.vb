Imports System.Data
Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain

    Public Class OpConsultBLL

        Private Const ConsultationSql As String = "SELECT OPN_KEY, DO_CODE, VSC_SLNO, PT_NO, VSD_DATE, OPC_STATUS FROM OP_CONSULTATIONS " &
            "WHERE VSC_SLNO = @p0 AND PT_NO = @p1 AND DO_CODE = @p2 ORDER BY OPN_KEY DESC LIMIT 1"

        ''' <summary>The doctor's OP consultation for that visit of the patient; OpnKey 0 when there is none yet.
        ''' The last argument is the caller's mode flag, which does not change this lookup.</summary>
        Public Function GetOpConsultation(ByVal visitNo As String, ByVal ptNo As String, ByVal doCode As String, ByVal mode As String) As OpConsultDto
            Dim consult As New OpConsultDto()
            Dim table As DataTable = Query(ConsultationSql, visitNo, ptNo, doCode)
            If table.Rows.Count > 0 Then
                Dim row As DataRow = table.Rows(0)
                consult.OpnKey = row("OPN_KEY")
                consult.DoctorCode = row("DO_CODE")
                consult.VisitSlNo = row("VSC_SLNO")
                consult.PatientNo = row("PT_NO")
                If Not IsDBNull(row("VSD_DATE")) Then consult.VisitDate = row("VSD_DATE")
            End If
            Return consult
        End Function

        ''' <summary>False when that consultation is closed.</summary>
        Public Function IsEditable(ByVal visitNo As String, ByVal ptNo As String, ByVal doCode As String) As Boolean
            Dim table As DataTable = Query(ConsultationSql, visitNo, ptNo, doCode)
            Return table.Rows.Count = 0 OrElse table.Rows(0)("OPC_STATUS") <> "C"
        End Function

    End Class

    ''' <summary>IP consultations belong to the in-patient module; the page asks for one and reads nothing of it.</summary>
    Public Class IPConsultBLL

        Public Function GetIPConsultation(ByVal ipNo As String) As IPConsultDto
            Return New IPConsultDto()
        End Function

    End Class

End Namespace
