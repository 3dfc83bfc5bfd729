Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Helpers that the pages share.
    ''' </summary>
    Public Class GenFunction

        ''' <summary>
        ''' Registers the script with the page's ScriptManager, so that it runs once the page or
        ''' its partial update has arrived; addScriptTag defers it to document ready.
        ''' </summary>
        Public Sub RunScript(ByVal page As Object, ByVal script As String, ByVal addScriptTag As Boolean)
            If addScriptTag Then
                script = "$(document).ready(function() {   " & script & "});"
            End If
            Web.UI.ScriptManager.RegisterClientScriptBlock(CType(page, Web.UI.Page), page.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(1500)), script, True)
        End Sub

        ''' <summary>
        ''' Sets value to text read exactly in format, whatever the culture; leaves value as it was
        ''' when the text does not fit.
        ''' </summary>
        Public Sub ConvertToDate(ByVal text As String, ByRef value As DateTime, ByVal format As String)
            Dim parsed As DateTime
            If DateTime.TryParseExact(text, format, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, parsed) Then
                value = parsed
            End If
        End Sub

        ''' <summary>
        ''' Appends the time, the message, the exception and the two details to the site's
        ''' App_Data/ErrorLog.txt.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal detail As String, ByVal moreDetail As String)
            Dim folder As String = IO.Path.Combine(Web.HttpRuntime.AppDomainAppPath, "App_Data")
            IO.Directory.CreateDirectory(folder)
            IO.File.AppendAllText(IO.Path.Combine(folder, "ErrorLog.txt"),
                                  String.Format("{0:yyyy-MM-dd HH:mm:ss} {1}{5}{2}{5}{3} {4}{5}{5}", DateTime.Now, message, ex, detail, moreDetail, Environment.NewLine))
        End Sub

    End Class

End Namespace
