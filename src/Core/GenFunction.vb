Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' The general functions that the pages share: the error log, the session check and dates.
    ''' </summary>
    Public Class GenFunction

        ''' <summary>Appends a line with the message and the exception to App_Data/ErrorLog.txt.</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal pageName As String, ByVal userCode As String)
            File.AppendAllText(HostingEnvironment.MapPath("~/App_Data/ErrorLog.txt"), Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & pageName & " " & userCode & " " & message & vbCrLf & Convert.ToString(ex) & vbCrLf)
        End Sub

        ''' <summary>Ends the request when its session has no signed-in user.</summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session Is Nothing OrElse context.Session("UserCode") Is Nothing Then
                context.Response.End()
            End If
        End Sub

        ''' <summary>Parses value in exactly the given format; False when it does not fit.</summary>
        Public Function ConvertToDate(ByVal value As String, ByRef result As Date, ByVal format As String) As Boolean
            Return Date.TryParseExact(value, format, CultureInfo.CurrentCulture, DateTimeStyles.None, result)
        End Function

        Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
            Return value.ToString(format)
        End Function

    End Class
End Namespace
