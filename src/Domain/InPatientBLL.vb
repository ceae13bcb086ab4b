Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>The inpatients. The vitals page constructs it and calls none of its members.</summary>
    Public Class InPatientBLL
    End Class
End Namespace
