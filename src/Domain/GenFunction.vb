Imports System.Configuration
Imports System.IO
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Domain

    Public Class GenFunction

        ''' <summary>Registers client script on the page, inside $(document).ready when addScriptTag is set.</summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTag As Boolean)
            If addScriptTag Then
                script = "$(document).ready(function() {   " & script & "});"
            End If
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), script, True)
        End Sub

        ''' <summary>
        ''' Appends a dated entry with the message and the exception to the log file that the setting
        ''' "LogFile" names (relative paths under App_Data; BloodBank.log when unset).
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal pageName As String)
            Dim logFile As String = If(ConfigurationManager.AppSettings("LogFile"), "BloodBank.log")
            File.AppendAllText(Path.Combine(DataDirectory(), logFile),
                               DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & " " & userCode & " " & pageName & vbCrLf & Convert.ToString(ex) & vbCrLf)
        End Sub

        Public Function GetDateString(ByVal value As DateTime, ByVal format As String) As String
            Return value.ToString(format)
        End Function

    End Class

End Namespace
