Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>The outpatient consultations.</summary>
    Public Class OpConsultBLL

        Private _db As New ClassDbFunctions

        ''' <summary>True while the doctor's consultation of the patient on that visit is open.</summary>
        Public Function IsEditable(ByVal visitNo As String, ByVal ptNo As String, ByVal doCode As String) As Boolean
            Dim value As Object = _db.ExecuteScalar("SELECT NOT closed FROM op_consult WHERE visit_no = @visitNo AND pt_no = @ptNo AND do_code = @doCode",
                New NpgsqlParameter("visitNo", visitNo), New NpgsqlParameter("ptNo", ptNo), New NpgsqlParameter("doCode", doCode))
            Return value IsNot Nothing AndAlso CBool(value)
        End Function

    End Class
End Namespace
