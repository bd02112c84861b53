Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' One dialysis request as the form fills it (FillDialysisDTO) and DialysisBLL.SaveDialysisPresc stores it.
    ''' Numbers and history dates left empty on the form stay Nothing, and a date never set stays Date.MinValue:
    ''' both are stored as NULL.
    ''' </summary>
    Public Class Dialysis
        Public Property DPslno As String
        Public Property OPNKey As Int64
        Public Property DocCode As String
        Public Property PatientNo As String
        Public Property VisitSlNo As String
        Public Property MultiHospitalCode As String
        Public Property UserCode As String
        Public Property StartDate As Date
        Public Property ReqDate As Date
        Public Property EditDate As Date
        Public Property DialFrequency As String
        Public Property DryWeight As Decimal?
        Public Property DialysisType As String
        Public Property DialysateType As String
        Public Property DialDuration As Double?
        Public Property HeparenModel As String
        Public Property AntiCoag As String
        Public Property AntiCoagType As String
        Public Property Dosage As Decimal?
        Public Property Infuicion As Decimal?
        Public Property PumpSpeed As Decimal?
        Public Property DialysateFlow As Decimal?
        Public Property HepatitisB As String
        Public Property HepatitisC As String
        Public Property HIV As String
        Public Property HBsAb As String
        Public Property HepBDate As Date?
        Public Property HepCDate As Date?
        Public Property HivDate As Date?
        Public Property HbsAbDate As Date?
        Public Property PatientStatus As String
        Public Property Remarks As String
        Public Property LstCommorbidities As List(Of PatientCommorbidities)
    End Class

    ''' <summary>One commorbidity of a patient, ticked (CommStat "Y") or not ("N").</summary>
    Public Class PatientCommorbidities
        Public Property CommorbidityCode As String
        Public Property PatientNo As String
        Public Property CommStat As String
        Public Property UserCode As String
    End Class

    ''' <summary>An OP consultation: a doctor's visit of a patient. OpnKey is 0 until it is stored.</summary>
    Public Class OpConsultDto
        Public Property OpnKey As Int64
        Public Property DoctorCode As String
        Public Property VisitSlNo As String
        Public Property PatientNo As String
        Public Property VisitDate As Date
    End Class

    ''' <summary>An IP consultation. The page only asks for it; no member is read.</summary>
    Public Class IPConsultDto
    End Class

End Namespace
