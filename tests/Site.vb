' Drives the started site as a browser does: GET the page, then POST its own fields back with
' __EVENTTARGET set to a button's ID, keeping the session cookie. Reads what the jobs send out
' where it lands: the mail log, the SMS outbox and the database. run/test sets the environment.
Public Class Site
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Public Shared ReadOnly Url As String = Environment.GetEnvironmentVariable("SITE_URL")
    Public Property Page As String

    Public Function Open(Optional query As String = "") As Site
        Page = client.GetStringAsync(Url & query).Result
        Return Me
    End Function

    ' The form's fields as the browser sends them (text, hidden, ticked boxes), changed by the given
    ' name and value pairs; a value of Nothing leaves the field out (an unticked box).
    Public Function Post(target As String, ParamArray fields As String()) As Site
        Dim form As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Page, "<input\b[^>]*>")
            Dim name = Attr(input.Value, "name"), kind = If(Attr(input.Value, "type"), "text").ToLower()
            If name Is Nothing OrElse kind = "button" OrElse kind = "submit" Then Continue For
            If kind = "checkbox" AndAlso Attr(input.Value, "checked") Is Nothing Then Continue For
            form(name) = If(Attr(input.Value, "value"), "")
        Next
        For i = 0 To fields.Length - 1 Step 2
            form.Remove(fields(i))
            If fields(i + 1) IsNot Nothing Then form(fields(i)) = fields(i + 1)
        Next
        form("__EVENTTARGET") = target
        Dim reply = client.PostAsync(Url, New FormUrlEncodedContent(form)).Result
        Page = reply.Content.ReadAsStringAsync().Result
        Assert.True(reply.IsSuccessStatusCode, Page)
        Return Me
    End Function

    Private Shared Function Attr(tag As String, name As String) As String
        Dim m = Regex.Match(tag, "\s" & name & "(=""([^""]*)"")?[\s/>]", RegexOptions.IgnoreCase)
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(2).Value), Nothing)
    End Function

    ' The text of the element with that ID, or Nothing where the page does not hold it.
    Public Function Text(id As String) As String
        Dim m = Regex.Match(Page, "id=""" & id & """[^>]*>([^<]*)")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value).Trim(), Nothing)
    End Function

    Public Function Value(id As String) As String
        Dim m = Regex.Match(Page, "<input\b[^>]*id=""" & id & """[^>]*>")
        Return If(m.Success, Attr(m.Value, "value"), Nothing)
    End Function

    Public Function Runs(script As String) As Boolean
        Return Page.Contains(script)
    End Function

    Public Shared Function PageMethod(number As String) As String
        Using client As New HttpClient()
            Dim body As New StringContent("{""Ptno"":""" & number & """}", System.Text.Encoding.UTF8, "application/json")
            Return client.PostAsync(Url & "/PatientNoConvert", body).Result.Content.ReadAsStringAsync().Result
        End Using
    End Function

    ' The last mail to the address, as the mail server logged it.
    Public Shared Function LastMail(address As String) As String
        Return File.ReadAllText(Environment.GetEnvironmentVariable("MAIL_LOG")).Split("MESSAGE FOLLOWS").Last(Function(m) m.Contains("To: " & address))
    End Function

    ' The OTP of the last SMS to the mobile number.
    Public Shared Function LastOtp(mobile As String) As String
        Dim sms = File.ReadAllLines(Environment.GetEnvironmentVariable("SMS_OUTBOX")).Last(Function(l) l.Split(vbTab)(1) = mobile)
        Return Regex.Match(sms.Split(vbTab)(2), "\b\d{6}\b").Value
    End Function

    Public Shared Function Sql(command As String, ParamArray values As Object()) As String
        Using connection As New NpgsqlConnection(Environment.GetEnvironmentVariable("PORTAL_DB"))
            connection.Open()
            Using cmd As New NpgsqlCommand(command, connection)
                For Each v In values
                    cmd.Parameters.Add(New NpgsqlParameter With {.Value = v})
                Next
                Return Convert.ToString(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    ' The hospital's portal settings for the next requests.
    Public Shared Sub Settings(otp As String, newUsers As String)
        Sql("UPDATE PORTAL_SETTINGS SET PSC_OTPGENERATIONREQ = $1, PSC_NEWUSERAUTH = $2", otp, newUsers)
    End Sub
End Class
