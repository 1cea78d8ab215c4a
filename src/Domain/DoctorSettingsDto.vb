Namespace Cylaza.Mediware.CAS.Domain
    Public Class DoctorSettingsDto
        ''' <summary>
        ''' Starts as "", so the value reads as empty rather than Nothing when no settings row
        ''' exists.
        ''' </summary>
        Public Property LoadHistory As String = ""
    End Class
End Namespace
