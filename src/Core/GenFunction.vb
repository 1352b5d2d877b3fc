Imports System.Globalization
Imports System.IO
Imports System.Web

Namespace Cylaza.Mediware.CAS.Core
    Public Class GenFunction
        ''' <summary>
        ''' Parsing is exact and uses the invariant culture. For example, "31/02/2027" with
        ''' "dd/MM/yyyy" returns False, and dDate is left at DateTime.MinValue.
        ''' </summary>
        Public Function ConvertToDate(ByVal sDate As String, ByRef dDate As DateTime, ByVal sFormat As String) As Boolean
            Return DateTime.TryParseExact(sDate, sFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, dDate)
        End Function

        Public Function GetDateString(ByVal dDate As DateTime, ByVal sFormat As String) As String
            ' With the invariant culture, "/" in the format always comes out as a slash, whatever
            ' the server's culture.
            Return dDate.ToString(sFormat, CultureInfo.InvariantCulture)
        End Function

        Public Sub AddToLogFile(ByVal sMessage As String, ByVal ex As Exception, ByVal sUser As String, ByVal sPage As String)
            ' This needs HttpContext.Current, so it only works inside a request. Each entry is a
            ' timestamped line followed by the exception text.
            File.AppendAllText(HttpContext.Current.Server.MapPath("~/App_Data/ErrorLog.txt"),
                DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & sMessage & " " & sUser & " " & sPage & vbCrLf & ex.ToString() & vbCrLf)
        End Sub

        ''' <summary>Sends a visitor who has not signed in to the sign-in page and ends the request.</summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("UserCode") Is Nothing OrElse context.Session("UserCode").ToString() = "" Then
                ' Passing True as endResponse stops the rest of the request. The current raw URL
                ' is URL-encoded and carried along as ReturnUrl.
                context.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub
    End Class
End Namespace
