Imports System.Configuration
Imports System.IO
Imports System.Web
Imports System.Web.UI

Public Class GenFunction

    ''' <summary>
    ''' Runs the script in the browser once the postback, full or partial, has been rendered:
    ''' as a startup script when bStartUp is True, else as a script block at the top of the form.
    ''' </summary>
    Public Sub RunScript(ByVal oPage As Page, ByVal sScript As String, ByVal bStartUp As Boolean)
        Dim sKey As String = Guid.NewGuid().ToString()
        If bStartUp Then
            ScriptManager.RegisterStartupScript(oPage, oPage.GetType(), sKey, sScript, True)
        Else
            ScriptManager.RegisterClientScriptBlock(oPage, oPage.GetType(), sKey, sScript, True)
        End If
    End Sub

    ''' <summary>
    ''' Appends the message and the exception's details to the log file named by the LogFile
    ''' setting in Web.config.
    ''' </summary>
    Public Sub AddToLogFile(ByVal sMessage As String, ByVal ex As Exception, ByVal sUser As String, ByVal sModule As String)
        Dim sPath As String = HttpContext.Current.Server.MapPath(ConfigurationManager.AppSettings("LogFile"))
        File.AppendAllText(sPath, Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & sUser & " " & sModule & " " & sMessage & vbCrLf & ex.ToString() & vbCrLf)
    End Sub

End Class
