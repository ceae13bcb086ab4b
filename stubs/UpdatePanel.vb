' Stand-in for the host: Mono's UpdatePanel does not implement IAttributeAccessor, which the compiled
' page class (src/ASP/Vitals.aspx.vb) casts its UpdatePanel to. Compiled in Namespace ASP, this class
' is the UpdatePanel that the page class creates; it keeps the attributes set on it and writes them
' on the panel's element.
Imports System.Web.UI

Namespace ASP
    Public Class UpdatePanel
        Inherits System.Web.UI.UpdatePanel
        Implements IAttributeAccessor

        Private ReadOnly _attributes As New Dictionary(Of String, String)

        Public Function GetAttribute(ByVal key As String) As String Implements IAttributeAccessor.GetAttribute
            Dim value As String = Nothing
            _attributes.TryGetValue(key, value)
            Return value
        End Function

        Public Sub SetAttribute(ByVal key As String, ByVal value As String) Implements IAttributeAccessor.SetAttribute
            _attributes(key) = value
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            For Each attribute As KeyValuePair(Of String, String) In _attributes
                writer.AddAttribute(attribute.Key, attribute.Value)
            Next
            MyBase.Render(writer)
        End Sub
    End Class
End Namespace
