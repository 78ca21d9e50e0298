Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting

Namespace Cylaza.Mediware.CAS.Core
    Public Class GenFunction

        ' Sends a visitor who has not signed in to the sign-in page, with the address to come back to.
        Public Sub CheckSession()
            ' Redirect with True ends the response at once, so for a visitor with no UserCode in
            ' session none of the calling page's later code runs.
            Dim context = HttpContext.Current
            If context.Session("UserCode") Is Nothing Then
                context.Response.Redirect(ConfigurationManager.AppSettings("LoginPage") & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

        ''' <summary>
        ''' Parses only text in exactly the given format with invariant culture; on failure result
        ''' keeps its prior value. With "dd/MM/yyyy", "16/12/2026" gives 16 December 2026, while
        ''' "16-12-2026" returns False.
        ''' </summary>
        Public Function ConvertToDate(text As String, ByRef result As Date, format As String) As Boolean
            Dim parsed As Date
            If Not Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, parsed) Then Return False
            result = parsed
            Return True
        End Function

        Public Sub AddToLogFile(message As String, ex As Exception, text1 As String, text2 As String)
            ' Every entry starts with a second-precision timestamp; the exception text and each
            ' non-empty extra line follow on their own lines.
            Dim entry As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & Environment.NewLine
            If ex IsNot Nothing Then entry &= ex.ToString() & Environment.NewLine
            If Not String.IsNullOrEmpty(text1) Then entry &= text1 & Environment.NewLine
            If Not String.IsNullOrEmpty(text2) Then entry &= text2 & Environment.NewLine
            File.AppendAllText(HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile")), entry)
        End Sub

    End Class
End Namespace
