Namespace Cylaza.Sysatro.CAS.Core
    ''' <summary>
    ''' Shared helpers for the pages. SendMail and SendRequest never throw: on any exception they
    ''' log it through AddToLogFile and return False.
    ''' </summary>
    Public Class GenFunction

        ' Runs the script in the browser after this request, full and partial postbacks alike.
        ' Each script is its own key, so that every call of one request runs.
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal onReady As Boolean)
            Dim code As String = script
            If onReady Then
                ' With onReady the script is wrapped in a jQuery ready handler, so "
                ' $('#x').show();" becomes "$(function(){  $('#x').show(); });" and waits for the
                ' DOM.
                code = "$(function(){ " & script & " });"
            End If
            ' Key and script are the same text. Registering the same text again in one request is
            ' ignored by ScriptManager, so identical scripts run once.
            ScriptManager.RegisterStartupScript(page, page.GetType(), code, code, True)
        End Sub

        Public Function ConvertToDate(ByVal text As String, ByRef result As DateTime, ByVal format As String) As Boolean
            ' The text must match the format exactly, with no surrounding spaces. With
            ' "dd/MM/yyyy", "14/05/1980" parses but "1980-05-14" returns False and leaves result
            ' at DateTime.MinValue.
            Return DateTime.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
        End Function

        Public Function GetDateString(ByVal value As DateTime, ByVal format As String) As String
            ' Invariant culture keeps "/" in the format as a slash whatever the server's culture.
            Return value.ToString(format, CultureInfo.InvariantCulture)
        End Function

        Public Function ReadFile(ByVal path As String) As String
            ' Not caught here, so a missing file throws to the caller.
            Return File.ReadAllText(path)
        End Function

        ' Sends an HTML mail through the SMTP server of web.config (system.net/mailSettings).
        Public Function SendMail(ByVal toAddress As String, ByVal subject As String, ByVal body As String, ByVal ccAddress As String, ByVal bccAddress As String) As Boolean
            Try
                ' The parameterless SmtpClient below reads host and port from this same section.
                ' If the section is absent, smtp is Nothing, and the error is caught and logged as
                ' False.
                Dim smtp As System.Net.Configuration.SmtpSection = ConfigurationManager.GetSection("system.net/mailSettings/smtp")
                Using mail As New MailMessage(), client As New SmtpClient()
                    mail.From = New MailAddress(smtp.From)
                    mail.To.Add(toAddress)
                    ' In Visual Basic, Nothing compares equal to "", so an empty or missing CC or
                    ' BCC address is skipped.
                    If ccAddress <> "" Then mail.CC.Add(ccAddress)
                    If bccAddress <> "" Then mail.Bcc.Add(bccAddress)
                    mail.Subject = subject
                    mail.Body = body
                    mail.IsBodyHtml = True
                    client.Send(mail)
                End Using
                ' This is reached only when Send returned without throwing.
                Return True
            Catch ex As Exception
                AddToLogFile("Method : SendMail , Exception: " + ex.Message, ex, toAddress, subject)
                Return False
            End Try
        End Function

        ' Sends an HTTP request; True when the server answers with a success status.
        Public Function SendRequest(ByVal url As String, ByVal body As String, ByVal method As String, ByRef response As String, ByVal headers As Dictionary(Of String, String)) As Boolean
            Try
                ' A URL whose scheme does not yield an HttpWebRequest fails here and is caught.
                Dim request As HttpWebRequest = WebRequest.Create(url)
                request.Method = method
                If headers IsNot Nothing Then
                    For Each header In headers
                        request.Headers(header.Key) = header.Value
                    Next
                End If
                ' No request stream is opened for an empty body, so a GET never writes content.
                If body <> "" Then
                    Using writer As New StreamWriter(request.GetRequestStream())
                        writer.Write(body)
                    End Using
                End If
                Using reply As HttpWebResponse = request.GetResponse(), reader As New StreamReader(reply.GetResponseStream())
                    response = reader.ReadToEnd()
                    ' GetResponse throws for 4xx and 5xx answers, which end in the Catch. In that
                    ' case response is not assigned and keeps the caller's value.
                    Return reply.StatusCode >= 200 AndAlso reply.StatusCode < 300
                End Using
            Catch ex As Exception
                AddToLogFile("Method : SendRequest , Exception: " + ex.Message, ex, url, "")
                Return False
            End Try
        End Function

        ' Appends a dated line to App_Data/ErrorLog.txt of the site.
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal detail1 As String, ByVal detail2 As String)
            ' CreateDirectory does nothing when the folder already exists. MapPath needs the
            ' ASP.NET hosting environment.
            Dim folder As String = Hosting.HostingEnvironment.MapPath("~/App_Data")
            Directory.CreateDirectory(folder)
            Dim line As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & message
            If detail1 <> "" Then line &= " " & detail1
            If detail2 <> "" Then line &= " " & detail2
            If ex IsNot Nothing Then line &= " " & ex.ToString()
            ' AppendAllText creates the file on first use.
            File.AppendAllText(Path.Combine(folder, "ErrorLog.txt"), line & Environment.NewLine)
        End Sub
    End Class
End Namespace
