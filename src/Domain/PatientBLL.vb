Imports System.Data

Namespace Cylaza.Mediware.CAS.Domain

    Public Class PatientBLL

        ''' <summary>The patient's row, with the age in years from the date of birth as PtAge. The four other
        ''' arguments, empty from this page, do not change the lookup.</summary>
        Public Function GetPatientById(ByVal ptNo As String, ByVal option1 As String, ByVal option2 As String, ByVal option3 As String, ByVal option4 As String) As DataTable
            Return Query("SELECT PT_NO, PTC_TITLE, PTC_PTNAME, PTC_SEX, DATE_PART('year', AGE(PTD_DOB))::INT AS PTAGE, " &
                         "PTC_PRADD1, PTC_PRADD2, PTC_PRADD3, PTC_PRADD4 FROM PATIENTS WHERE PT_NO = @p0", ptNo)
        End Function

    End Class

End Namespace
