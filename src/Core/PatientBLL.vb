Namespace Cylaza.Mediware.CAS.Core
    Public Class PatientBLL
        ''' <summary>
        ''' Looks up one patient by patient number. The LEFT JOIN keeps a patient whose occupation
        ''' code is null or unmatched, and then gives a null occupation.
        ''' </summary>
        Public Function GetPatientById(ptNo As String, name As String, mobile As String, regFrom As String, regTo As String) As DataTable
            Return GetTable("SELECT p.pt_no, p.ptc_sex, p.occupationcode, o.occupation FROM patients p " &
                            "LEFT JOIN occupations o ON o.occupationcode = p.occupationcode WHERE p.pt_no = @p0", ptNo)
        End Function
    End Class
End Namespace
