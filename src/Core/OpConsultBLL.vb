Namespace Cylaza.Mediware.CAS.Core
    Public Class OpConsultBLL
        ''' <summary>True only while the patient's consultation of this visit by this doctor is open.</summary>
        Public Function IsEditable(visitNo As String, ptNo As String, doCode As String) As Boolean
            Return GetTable("SELECT 1 FROM consultations WHERE visitno = @p0 AND pt_no = @p1 AND docode = @p2 AND NOT closed",
                            visitNo, ptNo, doCode).Rows.Count = 1
        End Function
    End Class
End Namespace
