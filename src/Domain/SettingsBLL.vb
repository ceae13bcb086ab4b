Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain
    Public Class DoctorSettingsDto
        ''' <summary>True when the doctor's pages hide the second line of vitals.</summary>
        Public Property HideSecLinevitals As Boolean
    End Class

    Public Class HospitalSettingsDto
        ''' <summary>"C" or "F": the unit that the temperature ranges are kept in.</summary>
        Public Property DefaultUnitOfTemp As String
    End Class

    ''' <summary>The doctors' and the hospital's settings.</summary>
    Public Class SettingsBLL

        Private _db As New ClassDbFunctions

        Public Function GetDoctorSettings(ByVal doCode As String) As DoctorSettingsDto
            Dim value As Object = _db.ExecuteScalar("SELECT hide_sec_line_vitals FROM doctor_settings WHERE do_code = @doCode", New NpgsqlParameter("doCode", doCode))
            Return New DoctorSettingsDto With {.HideSecLinevitals = value IsNot Nothing AndAlso CBool(value)}
        End Function

        Public Function GetHospitalSettings() As HospitalSettingsDto
            Return New HospitalSettingsDto With {.DefaultUnitOfTemp = Convert.ToString(_db.ExecuteScalar("SELECT default_unit_of_temp FROM hospital_settings"))}
        End Function

    End Class
End Namespace
