Imports System.Configuration
Imports System.IO
Imports System.Web

''' <summary>The EMR's shared page functions that this page calls.</summary>
Public Class GenFunction
    ''' <summary>Sends a request with no signed-in user to the sign-in page, which returns to it afterwards.</summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If context.Session("USERCODE") Is Nothing Then
            context.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
        End If
    End Sub

    ''' <summary>Appends a dated line with the message and the exception to the log file named in Web.config.</summary>
    Public Sub AddToLogFile(message As String, ex As Exception, module1 As String, module2 As String)
        File.AppendAllText(HttpContext.Current.Server.MapPath(ConfigurationManager.AppSettings("LogFile")),
                           DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & " " & ex.ToString() & Environment.NewLine)
    End Sub
End Class
