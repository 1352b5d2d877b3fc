Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>A signed-in browser session on the site that scripts/test.sh starts (as scripts/start.sh does).</summary>
Public Class Site
    Public Const Root As String = "http://127.0.0.1:8080"
    Private ReadOnly cookies As New CookieContainer

    ''' <summary>Signs in through the sign-in stand-in as user U1 of hospital H1, doctor D1; Nothing stays signed out.</summary>
    Public Sub New(Optional ByVal userCode As String = "U1")
        If userCode IsNot Nothing Then Send(Root & "/Login.aspx?UserCode=" & userCode & "&UserName=Tester&HoCode=H1&DoCode=D1", Nothing, Nothing).Close()
    End Sub

    Public Shared Function PageUrl(ByVal ptNo As String, Optional ByVal cvSlno As String = "", Optional ByVal trSlno As String = "") As String
        Return Root & "/EMR/IPConsult.aspx?pt_no=" & ptNo & "&IpNo=" & IpOf(ptNo) & "&DoCode=D1&Admitdate=" &
            WebUtility.UrlEncode(Date.Today.ToString("dd/MM/yyyy")) & "&CvSlno=" & cvSlno & "&TrSlno=" & trSlno
    End Function

    ''' <summary>GET (body Nothing) or POST; answers the response, which is not followed when it redirects.</summary>
    Public Function Send(ByVal url As String, ByVal body As String, ByVal contentType As String) As HttpWebResponse
        Dim request As HttpWebRequest = WebRequest.Create(url)
        request.CookieContainer = cookies
        request.AllowAutoRedirect = False
        If body IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = contentType
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
            request.GetRequestStream().Write(bytes, 0, bytes.Length)
        End If
        Try
            Return request.GetResponse()
        Catch ex As WebException When ex.Response IsNot Nothing
            Return ex.Response
        End Try
    End Function

    Public Function GetText(ByVal url As String) As String
        Return Read(Send(url, Nothing, Nothing))
    End Function

    Public Shared Function Read(ByVal response As HttpWebResponse) As String
        Using reader As New StreamReader(response.GetResponseStream())
            Return reader.ReadToEnd()
        End Using
    End Function

    ''' <summary>Posts the page back as the browser does when the button is clicked: every field it rendered, with the changes given.</summary>
    Public Function PostBack(ByVal url As String, ByVal page As String, ByVal button As String, ParamArray changes() As String) As String
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(page, "<input\b[^>]*>")
            Dim name As Match = Regex.Match(input.Value, "\bname=""([^""]*)""")
            Dim value As Match = Regex.Match(input.Value, "\bvalue=""([^""]*)""")
            If name.Success AndAlso Not input.Value.Contains("type=""button""") Then fields(name.Groups(1).Value) = WebUtility.HtmlDecode(value.Groups(1).Value)
        Next
        For Each area As Match In Regex.Matches(page, "<textarea\b[^>]*name=""([^""]*)""[^>]*>([^<]*)</textarea>")
            fields(area.Groups(1).Value) = WebUtility.HtmlDecode(area.Groups(2).Value)
        Next
        For i As Integer = 0 To changes.Length - 1 Step 2
            fields(changes(i)) = changes(i + 1)
        Next
        fields("__EVENTTARGET") = button
        Dim body As String = String.Join("&", fields.Select(Function(f) f.Key & "=" & WebUtility.UrlEncode(f.Value)))
        Return Read(Send(url, body, "application/x-www-form-urlencoded"))
    End Function
End Class
