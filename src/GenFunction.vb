''' <summary>
''' Helpers for ASP.NET pages: registering a client script block on a page, appending an error with
''' its page and user to a log file, and formatting or parsing dates in the invariant culture.
''' RunScript can wrap the script in a jQuery document-ready handler before registering it under a
''' key built from the current time. GetDateString turns a database value into text, giving empty
''' for Nothing or DBNull, and ConvertToDate parses text back without throwing, reporting success
''' through its Boolean result.
''' </summary>
Public Class GenFunction
    Public Sub RunScript(ByVal page As System.Web.UI.Page, ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        System.Web.UI.ScriptManager.RegisterClientScriptBlock(page, page.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(1500)), Script, True)
    End Sub

    '******* APPENDS TO THE LOG FILE THAT WEB.CONFIG NAMES (appSettings "LogFile")
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal pageName As String, ByVal userName As String)
        Dim path As String = System.Web.Hosting.HostingEnvironment.MapPath(System.Configuration.ConfigurationManager.AppSettings("LogFile"))
        ' CreateDirectory does nothing when the folder already exists, so only the first write
        ' creates it.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        IO.File.AppendAllText(path, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & " " & pageName & " " & userName & Environment.NewLine & ex.ToString & Environment.NewLine)
    End Sub

    Public Function GetDateString(ByVal value As Object, ByVal format As String) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CDate(value).ToString(format, Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function ConvertToDate(ByVal text As String, ByRef result As Date, ByVal format As String) As Boolean
        ' The text must match format exactly; otherwise result is set to Date.MinValue and False
        ' is returned.
        Return Date.TryParseExact(text, format, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, result)
    End Function
End Class
