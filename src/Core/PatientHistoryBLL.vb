Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class PatientHistoryBLL
        Public Function GetMaritalStatus(code As String, status As String) As DataTable
            ' Every marital status, ordered by sortorder, for the drop-down.
            Return GetTable("SELECT maritalstatuscode, maritalstatus FROM maritalstatus ORDER BY sortorder")
        End Function

        Public Function LoadPersonalHistory(ptNo As String) As DataTable
            ' The patient's personal history, looked up by pt_no alone, because Save updates it by
            ' pt_no.
            Return GetTable("SELECT * FROM personalhistory WHERE pt_no = @p0", ptNo)
        End Function

        ''' <summary>Past-history lines of this visit by this doctor; with loadType "Previous", those of the patient's
        ''' latest earlier visit with this doctor that has any.</summary>
        Public Function LoadPastHistoryCD(ptNo As String, doCode As String, visitNo As String, loadType As String) As DataTable
            If loadType = "Previous" Then
                ' The subquery finds the latest visit date earlier than this visit's date among
                ' this patient's and this doctor's visits that have lines, and all lines of that
                ' date are returned. For example, with visits 60, 30 and 10 days ago, where only
                ' the first two have lines, and the current visit 1 day ago, the 30-day visit is
                ' chosen. When there is no earlier visit, max is null and no rows come back.
                Return GetTable("SELECT h.pasthistory FROM pasthistory h JOIN consultations c ON c.visitno = h.visitno " &
                                "WHERE h.pt_no = @p0 AND h.docode = @p1 AND c.visitdate = (SELECT max(pc.visitdate) " &
                                "FROM pasthistory ph JOIN consultations pc ON pc.visitno = ph.visitno WHERE ph.pt_no = @p0 " &
                                "AND ph.docode = @p1 AND pc.visitdate < (SELECT visitdate FROM consultations WHERE visitno = @p2)) " &
                                "ORDER BY h.lineno", ptNo, doCode, visitNo)
            End If
            ' Otherwise, only this exact visit's lines are returned, in lineno order.
            Return GetTable("SELECT pasthistory FROM pasthistory WHERE pt_no = @p0 AND docode = @p1 AND visitno = @p2 ORDER BY lineno",
                            ptNo, doCode, visitNo)
        End Function

        ''' <summary>
        ''' AndAlso runs SaveOccupation only when the insert affected exactly one row. Each Execute
        ''' opens its own connection, so the inserted row stays even if the occupation update then
        ''' returns False.
        ''' </summary>
        Public Function Create(dto As PersonalHistoryDto) As Boolean
            Return Execute("INSERT INTO personalhistory (pt_no, highesteducation, maritalstatuscode, numberofsons, numberofdaughters, " &
                           "noofpregnancy, notesonpersonalhistory, physicalstrength, psycologicalstrength, sexualactivity, usercode) " &
                           "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10)", Values(dto)) = 1 AndAlso SaveOccupation(dto)
        End Function

        Public Function Save(dto As PersonalHistoryDto) As Boolean
            ' Matches by pt_no (@p0). With no existing row, 0 rows are affected and it returns
            ' False, so a first save has to go through Create.
            Return Execute("UPDATE personalhistory SET highesteducation = @p1, maritalstatuscode = @p2, numberofsons = @p3, " &
                           "numberofdaughters = @p4, noofpregnancy = @p5, notesonpersonalhistory = @p6, physicalstrength = @p7, " &
                           "psycologicalstrength = @p8, sexualactivity = @p9, usercode = @p10 WHERE pt_no = @p0",
                           Values(dto)) = 1 AndAlso SaveOccupation(dto)
        End Function

        Private Function Values(dto As PersonalHistoryDto) As Object()
            ' Position i is bound to @pi, so PtNo must stay first for the WHERE clause of Save,
            ' and UserCode last for @p10.
            Return {dto.PtNo, dto.HighestEducation, dto.MaritalStatusCode, dto.NumberOfSons, dto.NumberOfDaughters, dto.NoOfPregnancy,
                    dto.NotesOnPersonalHistory, dto.PhysicalStrength, dto.PsycologicalStrength, dto.SexualActivity, dto.UserCode}
        End Function

        Private Function SaveOccupation(dto As PersonalHistoryDto) As Boolean
            ' The occupation is kept on the patients row, not in personalhistory. This returns
            ' False when no patient row matches.
            Return Execute("UPDATE patients SET occupationcode = @p1 WHERE pt_no = @p0", dto.PtNo, dto.OccupationCode) = 1
        End Function
    End Class
End Namespace
