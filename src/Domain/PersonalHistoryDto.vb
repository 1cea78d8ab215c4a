Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Carries one patient's personal history to PatientHistoryBLL. OccupationCode is written to
    ''' patients, and the rest to personalhistory.
    ''' </summary>
    Public Class PersonalHistoryDto
        Public Property PtNo As String
        Public Property UserCode As String
        Public Property OccupationCode As String
        Public Property HighestEducation As String
        Public Property MaritalStatusCode As String
        ''' <summary>
        ''' These counts are Integers, so they are always sent as numbers, never NULL.
        ''' </summary>
        Public Property NumberOfSons As Integer
        Public Property NumberOfDaughters As Integer
        Public Property NoOfPregnancy As Integer
        Public Property NotesOnPersonalHistory As String
        Public Property PhysicalStrength As String
        Public Property PsycologicalStrength As String
        Public Property SexualActivity As String
    End Class
End Namespace
