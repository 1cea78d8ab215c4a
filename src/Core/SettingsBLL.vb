Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class SettingsBLL
        Public Function GetDoctorSettings(doCode As String) As DoctorSettingsDto
            Dim dto As New DoctorSettingsDto
            ' A doctor with no settings row keeps the DTO's default "". The & "" also turns a
            ' DBNull column into "".
            Dim dt As DataTable = GetTable("SELECT loadhistory FROM doctorsettings WHERE docode = @p0", doCode)
            If dt.Rows.Count > 0 Then dto.LoadHistory = dt.Rows(0)("loadhistory") & ""
            Return dto
        End Function
    End Class
End Namespace
