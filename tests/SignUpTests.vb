' One test for each job of shared/JOBS.md through the started site, then the branches they rest on.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test drives the started site and reads the shared database, mail log and SMS outbox, so
''' tests run one at a time.
''' </summary>
Public Class SignUpTests
    ''' <summary>
    ''' John and Mary share SharedMobile, and both are found by the search on 14/05/1980. Anna's
    ''' number already has a portal account, shown as "Anna L".
    ''' </summary>
    Const John = "DH000101", Mary = "DH000102", Anna = "DH000103", SharedMobile = "971501234567"

    Public Sub New()
        ' xUnit builds a new instance for each test, so every test starts with OTP mode "Y" and
        ' new-patient sign-up "Y". Tests that change these settings rely on this reset.
        Site.Settings("Y", "Y")
    End Sub

    ' Validates the patient by mobile, then sends the account form.
    Private Shared Function Register(patientNo As String, mobile As String, user As String, email As String) As Site
        ' The validate post stores the patient in the session before the account form is sent.
        ' chkAgree is posted so that the terms box counts as ticked.
        Dim browser = New Site().Open().Post("btnValidate", "txtPatientId", patientNo, "txtMobile", mobile)
        Return browser.Post("btnRegister", "txtUserName", user, "txtPassword", "pass123", "txtConPassword", "pass123",
                            "txtEmail", email, "txtmobileNo", mobile, "chkAgree", "30")
    End Function

    <Fact>
    Public Sub OpenPage()
        Dim browser = New Site().Open("?LansarenWebsite=a'b&LansarenPatient=x")
        Assert.Equal("Example: 971XXXXXXXXX", browser.Text("lblmobileInfo"))
        Assert.Equal("Y", browser.Value("hidOTPgeneration"))
        Assert.True(browser.Runs("var NewUserAuth = 'Y'"))
        Assert.Matches("var fromlansaren = 'a(\\'|\\u0027)b'", browser.Page)
        Assert.True(browser.Runs("var lansarenpt = 'x'"))
    End Sub

    <Fact>
    Public Sub ValidatePatientByMobile()
        Dim browser = New Site().Open().Post("btnValidate", "txtPatientId", John, "txtMobile", SharedMobile)
        Assert.Equal("Patient Validation Success", browser.Text("divMessage"))
        Assert.Equal(John, browser.Text("tdPatientId"))
        Assert.Equal("Mr. John Smith", browser.Text("tdPatientName"))
        ' The expected age is one less before 14 May. On 1 March 2025 it is 2025 - 1980 - 1 = 44,
        ' and from 14 May 2025 it is 45.
        Assert.Equal("Male/ " & (DateTime.Today.Year - 1980 - If(DateTime.Today < New DateTime(DateTime.Today.Year, 5, 14), 1, 0)), browser.Text("tdAge"))
        Assert.Equal("14/05/1980", browser.Text("tddob"))
        Assert.Equal(SharedMobile, browser.Text("tdMobile"))
        Assert.Equal("john.smith@example.com", browser.Text("tdEmail"))
        Assert.Equal("Villa 12, Street 4, Dubai, 12345,", browser.Text("tdaddress"))
        Assert.True(browser.Runs("ShowDiv();"))
    End Sub

    <Fact>
    Public Sub ValidationErrorsAndOtherMatches()
        Dim browser = New Site().Open()
        ' A patient ID of only a space is rejected before the mobile or date is checked.
        Assert.Equal("Invalid Patient Id", browser.Post("btnValidate", "txtPatientId", " ").Text("divMessage"))
        ' A date in yyyy-MM-dd form with no mobile counts as missing, which shows that the date is
        ' read only as dd/MM/yyyy.
        Assert.Equal("Either Mobile No Or Date of Birth is Mandatory", browser.Post("btnValidate", "txtPatientId", John, "txtDob", "1980-05-14").Text("divMessage"))
        ' A mobile that does not match finds no patient, and the patient panel is not shown.
        Assert.EndsWith("Use Forgot Patient Id Option", browser.Post("btnValidate", "txtPatientId", John, "txtMobile", "971500000000").Text("divMessage"))
        Assert.False(browser.Runs("ShowDiv();"))
        ' An empty mobile switches the match to the date of birth, as in ValidatePatient's CASE.
        browser.Post("btnValidate", "txtPatientId", Mary, "txtMobile", "", "txtDob", "14/05/1980")
        Assert.Equal("Mrs. Mary Smith", browser.Text("tdPatientName"))
        Assert.Contains("--Email Not Registered--", browser.Page)
        ' A date one day off finds no patient.
        Assert.EndsWith("Use Forgot Patient Id Option", browser.Post("btnValidate", "txtPatientId", Mary, "txtDob", "15/05/1980").Text("divMessage"))
        browser.Post("btnValidate", "txtPatientId", Anna, "txtMobile", "971509876543")
        ' Anna already has an account, so her display name is shown and the form panel stays
        ' hidden.
        Assert.Equal("Anna L", browser.Text("spnportaluser"))
        Assert.True(browser.Runs("HideMessage();"))
        Assert.False(browser.Runs("ShowDiv();"))
    End Sub

    <Fact>
    Public Sub RegisterInOtpModeThenVerify()
        Dim browser = Register(Mary, SharedMobile, "msmith", "mary@example.com")
        Assert.StartsWith("Registration Completed Successfully", browser.Text("divMessageRegister"))
        Assert.True(browser.Runs("ShowSuccessmsg();"))
        ' LastOtp takes the six-digit run from the newest SMS to the number. The mail must carry
        ' that same code.
        Dim otp = Site.LastOtp(SharedMobile)
        Dim mail = Site.LastMail("mary@example.com")
        Assert.Contains("Dear msmith", mail)
        Assert.Contains("Demo Hospital", mail)
        Assert.Contains(otp, mail)
        Assert.Equal("Y", Site.Sql("SELECT PUC_ACTIVATIONSENT FROM PORTAL_USER WHERE PT_NO = $1", Mary))
        browser.Post("btSave", "txtCode", otp)
        Assert.Equal("Mobile Number Verified Successfully", browser.Text("divmsg"))
        ' After verifying, the page redirects after 5000 ms.
        Assert.True(browser.Runs("setTimeout('Redirect()', 5000);"))
        Assert.Equal("Y", Site.Sql("SELECT PUC_MOBILEVERIFIED FROM PORTAL_USER WHERE PT_NO = $1", Mary))
    End Sub

    <Fact>
    Public Sub RegisterInLinkMode()
        ' With OTP off, registration sends an activation link instead of a code.
        Site.Settings("N", "Y")
        Dim browser = Register("DH000105", "971504000005", "ravi", "ravi@example.com")
        Assert.StartsWith("Registration Completed Successfully", browser.Text("divMessageRegister"))
        Dim activationId = Site.Sql("SELECT PUC_ACTIVATIONID FROM PORTAL_USER WHERE PT_NO = 'DH000105'")
        ' The link carries PUC_ACTIVATIONID, the 32 hex digits of Guid.ToString("N").
        Assert.Contains("/pp/ActivateAccount.aspx?ActivationId=" & activationId, Site.LastMail("ravi@example.com"))
        Assert.Equal("Y", Site.Sql("SELECT PUC_ACTIVATIONSENT FROM PORTAL_USER WHERE PT_NO = 'DH000105'"))
    End Sub

    <Fact>
    Public Sub RegisterAsNewPatient()
        Dim browser = New Site().Open()
        Assert.True(browser.Runs("var NewUserAuth = 'Y'"))
        ' hidpttype "N" registers without validating a patient. This is allowed because
        ' NewUserAuth is "Y".
        browser.Post("btnRegister", "hidpttype", "N", "txtUserName", "newbie", "txtPassword", "pw", "txtConPassword", "pw",
                     "txtEmail", "newbie@example.com", "txtmobileNo", "971504000099", "txtEmiratesID", "784-1990-1234567-1", "chkAgree", "30")
        Assert.True(browser.Runs("ShowSuccessmsg();"))
        ' RegisterUser stores PT_NO as "" for new patients, so "Y" || '|' || "" || '|' || card
        ' gives "Y||784-1990-1234567-1". A NULL would make the whole result NULL.
        Assert.Equal("Y||784-1990-1234567-1", Site.Sql("SELECT PUC_NEWPATIENT || '|' || PT_NO || '|' || PUC_CIVILCARDNO FROM PORTAL_USER WHERE PUC_USERNAME = 'newbie'"))
        Assert.Contains(Site.LastOtp("971504000099"), Site.LastMail("newbie@example.com"))
        ' a mobile written with a plus reaches the gateway as it is, on registration and on resend
        browser = New Site().Open().Post("btnRegister", "hidpttype", "N", "txtUserName", "newbie2", "txtPassword", "pw", "txtConPassword", "pw",
                     "txtEmail", "newbie2@example.com", "txtmobileNo", "+971504000098", "chkAgree", "30")
        Assert.Contains(Site.LastOtp("+971504000098"), Site.LastMail("newbie2@example.com"))
        Assert.Equal("OTP Sent Successfully", browser.Post("BtnResend").Text("divmsg"))
        Assert.Contains(Site.LastOtp("+971504000098"), Site.LastMail("newbie2@example.com"))
        Site.Settings("Y", "N")
        ' With sign-up of new patients turned off, the page script reports 'N'. The constructor
        ' restores "Y" for the next test.
        Assert.True(New Site().Open().Runs("var NewUserAuth = 'N'"))
    End Sub

    <Fact>
    Public Sub ResendOtp()
        Dim browser = Register("DH000104", "971504000004", "omar", "omar@example.com")
        Dim oldOtp = Site.LastOtp("971504000004")
        Assert.Equal("OTP Sent Successfully", browser.Post("BtnResend").Text("divmsg"))
        Dim newOtp = Site.LastOtp("971504000004")
        Assert.Contains(newOtp, Site.LastMail("omar@example.com"))
        ' A resend replaces the OTP, so the earlier code is refused and the new one is accepted.
        Assert.Equal("Please enter valid OTP", browser.Post("btSave", "txtCode", oldOtp).Text("divmsg"))
        Assert.Equal("Mobile Number Verified Successfully", browser.Post("btSave", "txtCode", newOtp).Text("divmsg"))
        ' the OTP goes to the registered address only, and only after a registration
        browser.Post("BtnResend", "txtEmail", "someone@example.com")
        ' The resend ignores the posted txtEmail and mails the new code to omar's registered
        ' address.
        Assert.Contains(Site.LastOtp("971504000004"), Site.LastMail("omar@example.com"))
        ' A fresh session has no registration, so resend fails and no mail goes to the posted
        ' address.
        Assert.Equal("OTP Sent failed", New Site().Open().Post("BtnResend", "txtEmail", "someone@example.com", "txtmobileNo", "971504000077").Text("divmsg"))
        Assert.DoesNotContain("To: someone@example.com", File.ReadAllText(Environment.GetEnvironmentVariable("MAIL_LOG")))
    End Sub

    <Fact>
    Public Sub EmptyAndWrongOtp()
        Dim browser = Register("DH000106", "971504000006", "sara", "sara@example.com")
        Assert.Equal("Please enter OTP", browser.Post("btSave", "txtCode", "").Text("divmsg"))
        Assert.Equal("Please enter valid OTP", browser.Post("btSave", "txtCode", "12345").Text("divmsg"))
        ' Neither an empty code nor a wrong code marks the mobile verified.
        Assert.Equal("N", Site.Sql("SELECT PUC_MOBILEVERIFIED FROM PORTAL_USER WHERE PT_NO = 'DH000106'"))
        ' five wrong codes void the OTP; a resent one verifies this account whatever account number is posted, once
        For i = 1 To 4
            ' Together with "12345" above, these make 1 + 4 = 5 wrong codes, after which even the
            ' correct OTP is refused.
            browser.Post("btSave", "txtCode", "000000")
        Next
        Assert.Equal("Please enter valid OTP", browser.Post("btSave", "txtCode", Site.LastOtp("971504000006")).Text("divmsg"))
        browser.Post("BtnResend")
        Dim annaAccount = Site.Sql("SELECT PUN_SLNO FROM PORTAL_USER WHERE PT_NO = $1", Anna)
        ' The resent code verifies sara's account (DH000106) even though Anna's PUN_SLNO is posted
        ' in hidpunslno.
        Assert.Equal("Mobile Number Verified Successfully", browser.Post("btSave", "txtCode", Site.LastOtp("971504000006"), "hidpunslno", annaAccount).Text("divmsg"))
        Assert.Equal("Y", Site.Sql("SELECT PUC_MOBILEVERIFIED FROM PORTAL_USER WHERE PT_NO = 'DH000106'"))
        Assert.Equal("N", Site.Sql("SELECT PUC_MOBILEVERIFIED FROM PORTAL_USER WHERE PT_NO = $1", Anna))
        ' The same code is refused a second time, so each OTP is single-use.
        Assert.Equal("Please enter valid OTP", browser.Post("btSave", "txtCode", Site.LastOtp("971504000006")).Text("divmsg"))
    End Sub

    <Fact>
    Public Sub SmsGatewayFailing()
        Dim url = Site.Sql("SELECT HP_VALUE FROM HOSPITAL_PARAM")
        ' This UPDATE has no WHERE, so every gateway URL changes. The Finally block restores the
        ' saved value so that later tests can send SMS again.
        Site.Sql("UPDATE HOSPITAL_PARAM SET HP_VALUE = 'http://127.0.0.1:9/'")
        Try
            Dim browser = Register("DH000107", "971504000007", "liwei", "li@example.com")
            ' The account is still created, and the page reports the SMS failure through
            ' ShowConfirmation.
            Assert.Contains("OTP sent failed..", browser.Page)
            Assert.True(browser.Runs("ShowConfirmation();"))
            Assert.Equal("OTP Sent failed", browser.Post("BtnResend").Text("divmsg"))
        Finally
            Site.Sql("UPDATE HOSPITAL_PARAM SET HP_VALUE = $1", url)
        End Try
    End Sub

    <Fact>
    Public Sub RegistrationErrorsInOrder()
        Dim browser = New Site().Open().Post("btnValidate", "txtPatientId", Mary, "txtMobile", SharedMobile)
        Dim form = {"txtUserName", "mary", "txtPassword", "pw", "txtConPassword", "pw", "txtEmail", "m@example.com", "txtmobileNo", SharedMobile, "chkAgree", "30"}
        Dim expected = {"Enter User Name", "Enter Password", "Enter Confirm Password", "Enter Email Address", "Enter Mobile Number", "Please Accept Our Terms and Conditions"}
        For i = 0 To 5
            Dim fields = CType(form.Clone(), String())
            ' Each pass empties one field, in form order, from the user name to the terms box. For
            ' i = 5, Nothing drops chkAgree from the post, as an unticked box.
            fields(2 * i + 1) = If(i = 5, Nothing, "")
            ' Every other field is filled, so the message names the one emptied field.
            Assert.Equal(expected(i), browser.Post("btnRegister", fields).Text("divMessageRegister"))
            Assert.True(browser.Runs("VisibleDiv();"))
        Next
        ' form(5) is the confirm password value.
        form(5) = "other"
        Assert.Equal("Confirm Password is not matching.", browser.Post("btnRegister", form).Text("divMessageRegister"))
        form(5) = "pw" : form(1) = "ANNALEE"
        ' The user name check ignores case, so "ANNALEE" collides with the existing account. Tags
        ' are stripped because the name is wrapped in markup.
        Assert.Contains("UserName [ANNALEE] is already registered.", Regex.Replace(browser.Post("btnRegister", form).Page, "<[^>]+>", ""))
        form(1) = "anna2"
        ' A free user name with Anna's patient ID reaches RegisterUser's "already has a portal
        ' account" message.
        Assert.Contains("already has a portal account", browser.Post("btnRegister", form.Concat({"txtPatientId", Anna}).ToArray()).Page)
        ' No refused attempt stored a row.
        Assert.Equal("0", Site.Sql("SELECT COUNT(*) FROM PORTAL_USER WHERE PUC_USERNAME IN ('mary', 'anna2')"))
    End Sub

    <Fact>
    Public Sub FindForgottenPatientId()
        Dim browser = New Site().Open().Post("Btnforgotid")
        Assert.NotNull(browser.Text("DivPatientList"))
        ' Opening the search hides the sign-up block.
        Assert.Null(browser.Text("SingUpTopDiv"))
        browser.Post("btnSearch", "txtmoblenumber", SharedMobile, "txtptdob", "14/05/1980")
        Assert.Contains("JOHN SMITH", browser.Page)
        Assert.Contains("MARY SMITH", browser.Page)
        ' The group captures the repeater row key whose hidden ptno input holds Mary's number.
        ' That key then names the row's checkbox.
        Dim maryRow = Regex.Match(browser.Page, "name=""RptPtList\$(\w+)\$ptno""[^>]*value=""" & Mary & """").Groups(1).Value
        browser.Post("btnselectpt", "RptPtList$" & maryRow & "$chkRoWSelect", "on")
        Assert.Equal(Mary, browser.Value("txtPatientId"))
        Assert.Equal(SharedMobile, browser.Value("txtMobile"))
        Assert.Null(browser.Text("DivPatientList"))
        ' Clear empties both the result list and the search field.
        browser.Post("Btnforgotid").Post("btnSearch", "txtmoblenumber", SharedMobile, "txtptdob", "14/05/1980").Post("btnClear")
        Assert.DoesNotContain("MARY SMITH", browser.Page)
        Assert.Equal("", browser.Value("txtmoblenumber"))
        ' Closing the search returns to the sign-up block.
        browser.Post("btnptsearchclose")
        Assert.Null(browser.Text("DivPatientList"))
        Assert.NotNull(browser.Text("SingUpTopDiv"))
    End Sub

    <Fact>
    Public Sub SearchErrors()
        Dim browser = New Site().Open().Post("Btnforgotid")
        Assert.Equal("Enter Mobile Number", browser.Post("btnSearch", "txtptdob", "14/05/1980").Text("divPatientSearchmsg"))
        Assert.Equal("Enter Date Of Birth", browser.Post("btnSearch", "txtmoblenumber", SharedMobile, "txtptdob", "").Text("divPatientSearchmsg"))
        Assert.Equal("No Patient Registered with this Mobile Number and Date Of Birth", browser.Post("btnSearch", "txtmoblenumber", SharedMobile, "txtptdob", "15/05/1980").Text("divPatientSearchmsg"))
        Assert.Equal("Select Patient ID", browser.Post("btnselectpt").Text("divPatientSearchmsg"))
        ' The search message is shown through RunScript with onReady, so the script is wrapped in
        ' a ready handler.
        Assert.True(browser.Runs("$(function(){  $('#divPatientSearchmsg').fadeIn('slow').show(); });"))
    End Sub

    <Fact>
    Public Sub ConvertPatientNumber()
        ' The bare digits get the hospital's prefix and are zero-padded: "123" becomes "DH000123".
        ' The page method's JSON reply wraps the result in "d".
        Assert.Equal("{""d"":""DH000123""}", Site.PageMethod("123"))
        ' " dh12a " is trimmed and upper-cased to "DH12A". Because it holds a letter, it is
        ' returned without prefix or padding.
        Assert.Equal("{""d"":""DH12A""}", Site.PageMethod(" dh12a "))
    End Sub
End Class
