Namespace Cylaza.Mediware.CAS.Core
    Public Class OpConsultBLL
        ''' <summary>False once the visit's consultation by this doctor has been closed.</summary>
        Public Function IsEditable(visitNo As String, ptNo As String, doCode As String) As Boolean
            Return GetTable("SELECT 1 FROM consultations WHERE visitno = @p0 AND pt_no = @p1 AND docode = @p2 AND closed",
                            visitNo, ptNo, doCode).Rows.Count = 0
        End Function
    End Class
End Namespace
