Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>The normal ranges of the vital signs and the nursing station's parameters.</summary>
    Public Class VitalsBLL

        Private _db As New ClassDbFunctions

        ''' <summary>
        ''' The row of normal ranges for the patient's age band ("IP": the inpatient ipNo, aged from the
        ''' date of birth). Temperatures are in the unit of the hospital setting DefaultUnitOfTemp.
        ''' </summary>
        Public Function GetVitalsRange(ByVal ipNo As String, ByVal ptNo As String, ByVal visitNo As String, ByVal opNo As String, ByVal patType As String) As DataTable
            Return _db.GetDataTable("SELECT r.* FROM vital_range r JOIN inpatient p ON current_date - p.dob BETWEEN r.age_from_days AND r.age_to_days " &
                "WHERE p.ip_no = @ipNo ORDER BY r.age_from_days LIMIT 1", New NpgsqlParameter("ipNo", ipNo))
        End Function

        ''' <summary>True when the outlet's nursing station hides the second vitals table.</summary>
        Public Function GetNSParamValue(ByVal outletCode As String) As Boolean
            Dim value As Object = _db.ExecuteScalar("SELECT ns_hide_vitals2 FROM outlet WHERE outlet_code = @outletCode", New NpgsqlParameter("outletCode", outletCode))
            Return value IsNot Nothing AndAlso CBool(value)
        End Function

    End Class
End Namespace
