Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Public Class pp_signup_aspx
    Inherits Global.PP_SignUp
    Implements System.Web.SessionState.IRequiresSessionState

    Private Shared __initialized As Boolean

    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/PP/SignUp.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies(1) As String
            dependencies(0) = "~/PP/SignUp.aspx"
            dependencies(1) = "~/PP/SignUp.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlTitle
        Dim __ctrl As New HtmlTitle()
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("Jalvoria Patient Portal :: Login Screen"))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlMeta
        Dim __ctrl As New HtmlMeta()
        CType(__ctrl, IAttributeAccessor).SetAttribute("charset", "utf-8")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlMeta
        Dim __ctrl As New HtmlMeta()
        CType(__ctrl, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        __ctrl.Content = "IE=Edge;chrome=1"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As HtmlMeta
        Dim __ctrl As New HtmlMeta()
        __ctrl.Name = "description"
        __ctrl.Content = "Jalvoria Patient Portal- Login Screen"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As HtmlLink
        Dim __ctrl As New HtmlLink()
        __ctrl.Href = "CSS/Responsive.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As HtmlLink
        Dim __ctrl As New HtmlLink()
        __ctrl.Href = "CSS/liquid-slider.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As HtmlLink
        Dim __ctrl As New HtmlLink()
        __ctrl.Href = "CSS/animate.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As HtmlLink
        Dim __ctrl As New HtmlLink()
        __ctrl.Href = "CSS/buttons.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As HtmlLink
        Dim __ctrl As New HtmlLink()
        __ctrl.Href = "CSS/inner_css.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As HtmlLink
        Dim __ctrl As New HtmlLink()
        __ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        Dim __ctrl As New HtmlHead("head")
        Dim titleControl As HtmlTitle = Me.__BuildControl__control3()
        Dim jqueryUiLink As HtmlLink
        Dim charsetMeta, compatibleMeta, descriptionMeta As HtmlMeta
        Dim responsiveLink, sliderLink, animateLink, buttonsLink, innerLink As HtmlLink
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(titleControl)
        charsetMeta = Me.__BuildControl__control4()
        __parser.AddParsedSubObject(charsetMeta)
        compatibleMeta = Me.__BuildControl__control5()
        __parser.AddParsedSubObject(compatibleMeta)
        descriptionMeta = Me.__BuildControl__control6()
        __parser.AddParsedSubObject(descriptionMeta)
        responsiveLink = Me.__BuildControl__control7()
        __parser.AddParsedSubObject(responsiveLink)
        sliderLink = Me.__BuildControl__control8()
        __parser.AddParsedSubObject(sliderLink)
        animateLink = Me.__BuildControl__control9()
        __parser.AddParsedSubObject(animateLink)
        buttonsLink = Me.__BuildControl__control10()
        __parser.AddParsedSubObject(buttonsLink)
        innerLink = Me.__BuildControl__control11()
        __parser.AddParsedSubObject(innerLink)
        jqueryUiLink = Me.__BuildControl__control12()
        __parser.AddParsedSubObject(jqueryUiLink)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control2))
        Return __ctrl
    End Function

    Private Sub __Render__control2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        parameterContainer.Controls(0).RenderControl(__w)
        parameterContainer.Controls(1).RenderControl(__w)
        parameterContainer.Controls(2).RenderControl(__w)
        parameterContainer.Controls(3).RenderControl(__w)
        parameterContainer.Controls(4).RenderControl(__w)
        parameterContainer.Controls(5).RenderControl(__w)
        parameterContainer.Controls(6).RenderControl(__w)
        parameterContainer.Controls(7).RenderControl(__w)
        parameterContainer.Controls(8).RenderControl(__w)
        parameterContainer.Controls(9).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 0, 560, True)
        __w.Write(NewUserAuth)
        __w.Write("'" & vbCrLf & "            var fromlansaren = '")
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("LansarenWebsite")))
        __w.Write("'" & vbCrLf & "            var lansarenpt = '")
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("LansarenPatient")))
        Me.WriteUTF8ResourceString(__w, 560, 8587, True)
        __w.Write(NewUserAuth)
        Me.WriteUTF8ResourceString(__w, 9147, 1997, True)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim __ctrl As New ScriptManager()
        Me.ScriptManager1 = __ctrl
        __ctrl.ID = "ScriptManager1"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidpttype() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.hidpttype = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidpttype"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidOTPgeneration() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.hidOTPgeneration = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidOTPgeneration"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidpunslno() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.hidpunslno = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidpunslno"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtPatientId() As HtmlInputText
        Dim __ctrl As New HtmlInputText()
        Me.txtPatientId = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtPatientId"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "cssText")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Patient ID")
        CType(__ctrl, IAttributeAccessor).SetAttribute("autofocus", "")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtMobile() As HtmlInputText
        Dim __ctrl As New HtmlInputText()
        Me.txtMobile = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtMobile"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "cssText")
        __ctrl.MaxLength = 50
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Mobile Number")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblmobileInfo() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("label")
        Me.lblmobileInfo = __ctrl
        __ctrl.ID = "lblmobileInfo"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 14px; color: #E64141; display: none;")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                Example: [971XXXXXXXXX]"))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtDob() As HtmlInputText
        Dim __ctrl As New HtmlInputText()
        Me.txtDob = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtDob"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "cssText BView")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 50%")
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "DD/MM/YYYY")
        __ctrl.MaxLength = 10
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnValidate() As HtmlButton
        Dim __ctrl As New HtmlButton()
        Me.btnValidate = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ActionButton LogButton")
        __ctrl.ID = "btnValidate"
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                Validate Patient"))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnforgotid() As HtmlInputButton
        Dim __ctrl As New HtmlInputButton()
        Me.Btnforgotid = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "Button")
        __ctrl.ID = "Btnforgotid"
        __ctrl.Value = "Forgot Patient ID "
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "cssLink")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", " border: none;background: none;")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivMessage() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        Me.divMessage = __ctrl
        __ctrl.ID = "divMessage"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "divMessage")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                Patient Validation Success" & vbCrLf & "                            "))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlspnportaluser() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("span")
        Me.spnportaluser = __ctrl
        __ctrl.ID = "spnportaluser"
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("UserName"))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSingUpTopDiv() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        Me.SingUpTopDiv = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ValidationDiv LGBorder LGShadow W100 DisplayDiv")
        __ctrl.ID = "SingUpTopDiv"
        Dim patientIdInput, mobileInput As HtmlInputText
        Dim mobileInfoLabel As HtmlGenericControl
        Dim dobInput As HtmlInputText
        Dim validateButton As HtmlButton
        Dim forgotIdButton As HtmlInputButton
        Dim messageDiv, portalUserSpan As HtmlGenericControl
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11144, 398, True))
        patientIdInput = Me.__BuildControltxtPatientId()
        __parser.AddParsedSubObject(patientIdInput)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11542, 281, True))
        mobileInput = Me.__BuildControltxtMobile()
        __parser.AddParsedSubObject(mobileInput)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        mobileInfoLabel = Me.__BuildControllblmobileInfo()
        __parser.AddParsedSubObject(mobileInfoLabel)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11823, 283, True))
        dobInput = Me.__BuildControltxtDob()
        __parser.AddParsedSubObject(dobInput)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <input type=""Date"" id=""txtMobDOB"" class=""cssText MView"" style=""width: 50%; display:none;""" & vbCrLf & "                                placeholder=""DD/MM/YYYY"" maxlength=""10"" />" & vbCrLf & vbCrLf & "                            "))
        validateButton = Me.__BuildControlbtnValidate()
        __parser.AddParsedSubObject(validateButton)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                             <div class=""Clear"">" & vbCrLf & "                                </div>" & vbCrLf & "                               "))
        forgotIdButton = Me.__BuildControlBtnforgotid()
        __parser.AddParsedSubObject(forgotIdButton)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div class=""Clear"">" & vbCrLf & "                            </div>" & vbCrLf & "                            "))
        messageDiv = Me.__BuildControldivMessage()
        __parser.AddParsedSubObject(messageDiv)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div id=""DivDupUser"" class=""divMessage LGBorder LGShadow Dup"" style=""display: none;"">" & vbCrLf & "                                This patient is already registered under the portal user <b>"))
        portalUserSpan = Me.__BuildControlspnportaluser()
        __parser.AddParsedSubObject(portalUserSpan)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12106, 992, True))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhiddispname() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.hiddispname = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hiddispname"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdPatientId() As HtmlTableCell
        Dim __ctrl As New HtmlTableCell("td")
        Me.tdPatientId = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold")
        __ctrl.ID = "tdPatientId"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdPatientName() As HtmlTableCell
        Dim __ctrl As New HtmlTableCell("td")
        Me.tdPatientName = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold")
        __ctrl.ID = "tdPatientName"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdAge() As HtmlTableCell
        Dim __ctrl As New HtmlTableCell("td")
        Me.tdAge = __ctrl
        __ctrl.ID = "tdAge"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltddob() As HtmlTableCell
        Dim __ctrl As New HtmlTableCell("td")
        Me.tddob = __ctrl
        __ctrl.ID = "tddob"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdMobile() As HtmlTableCell
        Dim __ctrl As New HtmlTableCell("td")
        Me.tdMobile = __ctrl
        __ctrl.ID = "tdMobile"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdEmail() As HtmlTableCell
        Dim __ctrl As New HtmlTableCell("td")
        Me.tdEmail = __ctrl
        __ctrl.ID = "tdEmail"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltdaddress() As HtmlTableCell
        Dim __ctrl As New HtmlTableCell("td")
        Me.tdaddress = __ctrl
        __ctrl.ID = "tdaddress"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSingUpBottomDiv() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        Me.SingUpBottomDiv = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "PatientInfoDiv  LGBorder LGShadow W100 DisplayDiv")
        __ctrl.ID = "SingUpBottomDiv"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Dim idCell, nameCell, ageCell, dobCell, mobileCell, emailCell, addressCell As HtmlTableCell
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13098, 470, True))
        idCell = Me.__BuildControltdPatientId()
        __parser.AddParsedSubObject(idCell)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tr>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style=""width: 30%"">Name" & vbCrLf & "                                    </td>" & vbCrLf & "                                    "))
        nameCell = Me.__BuildControltdPatientName()
        __parser.AddParsedSubObject(nameCell)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tr>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style=""width: 30%"">Gender/Age" & vbCrLf & "                                    </td>" & vbCrLf & "                                    "))
        ageCell = Me.__BuildControltdAge()
        __parser.AddParsedSubObject(ageCell)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tr>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style=""width: 30%"">DOB" & vbCrLf & "                                    </td>" & vbCrLf & "                                    "))
        dobCell = Me.__BuildControltddob()
        __parser.AddParsedSubObject(dobCell)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tr>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style=""width: 30%"">Mobile" & vbCrLf & "                                    </td>" & vbCrLf & "                                    "))
        mobileCell = Me.__BuildControltdMobile()
        __parser.AddParsedSubObject(mobileCell)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tr>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style=""width: 30%"">Email" & vbCrLf & "                                    </td>" & vbCrLf & "                                    "))
        emailCell = Me.__BuildControltdEmail()
        __parser.AddParsedSubObject(emailCell)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tr>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style=""width: 30%"">Address" & vbCrLf & "                                    </td>" & vbCrLf & "                                    "))
        addressCell = Me.__BuildControltdaddress()
        __parser.AddParsedSubObject(addressCell)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tr>" & vbCrLf & "                            </table>" & vbCrLf & "                        "))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtUserName() As HtmlInputText
        Dim __ctrl As New HtmlInputText()
        Me.txtUserName = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtUserName"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "cssText")
        __ctrl.Name = "name"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "User Name")
        __ctrl.Value = ""
        __ctrl.MaxLength = 40
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtPassword() As HtmlInputPassword
        Dim __ctrl As New HtmlInputPassword()
        Me.txtPassword = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "password")
        __ctrl.ID = "txtPassword"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "cssText")
        __ctrl.Name = "name"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Password")
        __ctrl.Value = ""
        __ctrl.MaxLength = 15
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtConPassword() As HtmlInputPassword
        Dim __ctrl As New HtmlInputPassword()
        Me.txtConPassword = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "password")
        __ctrl.ID = "txtConPassword"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "cssText")
        __ctrl.Name = "name"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Confirm Password")
        __ctrl.Value = ""
        __ctrl.MaxLength = 15
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtEmail() As HtmlInputText
        Dim __ctrl As New HtmlInputText()
        Me.txtEmail = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtEmail"
        __ctrl.MaxLength = 50
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "cssText")
        __ctrl.Name = "name"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "E-mail")
        __ctrl.Value = ""
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtmobileNo() As HtmlInputText
        Dim __ctrl As New HtmlInputText()
        Me.txtmobileNo = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtmobileNo"
        __ctrl.MaxLength = 20
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "cssText")
        __ctrl.Name = "name"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Mobile Number")
        __ctrl.Value = ""
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtEmiratesID() As HtmlInputText
        Dim __ctrl As New HtmlInputText()
        Me.txtEmiratesID = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtEmiratesID"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "cssText")
        CType(__ctrl, IAttributeAccessor).SetAttribute("tabindex", "32")
        __ctrl.Name = "txtEmiratesID"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "123-4567-8990111-1")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 99%;display:none;")
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        __ctrl.MaxLength = 50
        CType(__ctrl, IAttributeAccessor).SetAttribute("onfocus", "javascript:maskedit()")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlchkAgree() As HtmlInputCheckBox
        Dim __ctrl As New HtmlInputCheckBox()
        Me.chkAgree = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        __ctrl.ID = "chkAgree"
        __ctrl.Value = "30"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnRegister() As HtmlInputButton
        Dim __ctrl As New HtmlInputButton()
        Me.btnRegister = __ctrl
        __ctrl.ID = "btnRegister"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ActionButton LogButton")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.Value = "Register Now"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "height:33px;")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control14(ByVal __ctrl As Control)
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    <img src=""img/loading.gif"" alt="""" width=""32"" />" & vbCrLf & "                                    Please wait..." & vbCrLf & "                                "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControldivLoadMessage() As UpdateProgress
        Dim __ctrl As New UpdateProgress()
        Me.divLoadMessage = __ctrl
        __ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control14))
        __ctrl.ID = "divLoadMessage"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivMessageRegister() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        Me.divMessageRegister = __ctrl
        __ctrl.ID = "divMessageRegister"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "divMessage")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13568, 578, True))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlUserAccountDiv() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        Me.UserAccountDiv = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "UserAccountDiv  LGBorder LGShadow W100 DisplayDiv")
        __ctrl.ID = "UserAccountDiv"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Dim userNameInput As HtmlInputText
        Dim registerMessageDiv As HtmlGenericControl
        Dim passwordInput, confirmPasswordInput As HtmlInputPassword
        Dim emailInput, mobileNoInput, emiratesIdInput As HtmlInputText
        Dim agreeCheckBox As HtmlInputCheckBox
        Dim registerButton As HtmlInputButton
        Dim loadProgress As UpdateProgress
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14146, 392, True))
        userNameInput = Me.__BuildControltxtUserName()
        __parser.AddParsedSubObject(userNameInput)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div class=""csslabel"">" & vbCrLf & "                                Password" & vbCrLf & "                            </div>" & vbCrLf & "                            "))
        passwordInput = Me.__BuildControltxtPassword()
        __parser.AddParsedSubObject(passwordInput)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div class=""csslabel"">" & vbCrLf & "                                Confirm Password" & vbCrLf & "                            </div>" & vbCrLf & "                            "))
        confirmPasswordInput = Me.__BuildControltxtConPassword()
        __parser.AddParsedSubObject(confirmPasswordInput)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div class=""csslabel"">" & vbCrLf & "                                E-mail" & vbCrLf & "                            </div>" & vbCrLf & "                            "))
        emailInput = Me.__BuildControltxtEmail()
        __parser.AddParsedSubObject(emailInput)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div class=""csslabel"">" & vbCrLf & "                                Mobile Number" & vbCrLf & "                            </div>" & vbCrLf & "                            "))
        mobileNoInput = Me.__BuildControltxtmobileNo()
        __parser.AddParsedSubObject(mobileNoInput)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div class=""csslabel"" id=""lblEmiratesID"" style=""display:none;"">" & vbCrLf & "                                Emirates ID  " & vbCrLf & "                            </div>" & vbCrLf & "                            "))
        emiratesIdInput = Me.__BuildControltxtEmiratesID()
        __parser.AddParsedSubObject(emiratesIdInput)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <p>" & vbCrLf & "                                "))
        agreeCheckBox = Me.__BuildControlchkAgree()
        __parser.AddParsedSubObject(agreeCheckBox)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14538, 352, True))
        registerButton = Me.__BuildControlbtnRegister()
        __parser.AddParsedSubObject(registerButton)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div class=""Clear"">" & vbCrLf & "                            </div>" & vbCrLf & "                            "))
        loadProgress = Me.__BuildControldivLoadMessage()
        __parser.AddParsedSubObject(loadProgress)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        registerMessageDiv = Me.__BuildControldivMessageRegister()
        __parser.AddParsedSubObject(registerMessageDiv)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14890, 382, True))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "divMessage otpdivmsg")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15272, 375, True))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBtnResend() As HtmlInputButton
        Dim __ctrl As New HtmlInputButton()
        Me.BtnResend = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "Button")
        __ctrl.ID = "BtnResend"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "cursor: pointer; float: right; border: none; background: #e8e8e8; color: #008fbd;")
        __ctrl.Value = "Resend OTP"
        CType(__ctrl, IAttributeAccessor).SetAttribute("tooltip", "Resend OTP")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtCode() As HtmlInputText
        Dim __ctrl As New HtmlInputText()
        Me.txtCode = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtCode"
        __ctrl.MaxLength = 20
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "cssText")
        __ctrl.Name = "name"
        __ctrl.Value = ""
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "text-align: center;")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtSave() As HtmlInputButton
        Dim __ctrl As New HtmlInputButton()
        Me.btSave = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "Button")
        __ctrl.ID = "btSave"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ActionButton")
        __ctrl.Value = "Verify"
        CType(__ctrl, IAttributeAccessor).SetAttribute("tooltip", "Verify OTP")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivmsg() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        Me.divmsg = __ctrl
        __ctrl.ID = "divmsg"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "divMessage")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none; margin-top: 50%;")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivOTP() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        Me.divOTP = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "divOTP"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder EntryDiv")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 40%; color: black; height: 290px; min-height: 107px; display: none; margin-left: auto; margin-right: auto; background: #f3f3f3;")
        Dim otpMessageDiv As HtmlGenericControl
        Dim resendButton As HtmlInputButton
        Dim codeInput As HtmlInputText
        Dim saveButton As HtmlInputButton
        Dim msgDiv As HtmlGenericControl
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15647, 360, True))
        otpMessageDiv = Me.__BuildControl__control15()
        __parser.AddParsedSubObject(otpMessageDiv)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16007, 390, True))
        resendButton = Me.__BuildControlBtnResend()
        __parser.AddParsedSubObject(resendButton)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </div>" & vbCrLf & "                                            "))
        codeInput = Me.__BuildControltxtCode()
        __parser.AddParsedSubObject(codeInput)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & vbCrLf & "                                    </tr>" & vbCrLf & "                                </table>" & vbCrLf & "                                <div style='text-align: center;'>" & vbCrLf & "                                    "))
        saveButton = Me.__BuildControlbtSave()
        __parser.AddParsedSubObject(saveButton)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16397, 321, True))
        msgDiv = Me.__BuildControldivmsg()
        __parser.AddParsedSubObject(msgDiv)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnpatclose() As HtmlInputButton
        Dim __ctrl As New HtmlInputButton()
        Me.btnpatclose = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "Button")
        __ctrl.ID = "btnpatclose"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ActionButton")
        __ctrl.Value = "OK"
        CType(__ctrl, IAttributeAccessor).SetAttribute("tooltip", "Save")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDivPatInfo() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        Me.DivPatInfo = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "DivPatInfo"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "confirmation_popup")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 35%; display: none; border: 2px; margin-top: 17%; position: fixed;")
        Dim closeButton As HtmlInputButton
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16718, 575, True))
        closeButton = Me.__BuildControlbtnpatclose()
        __parser.AddParsedSubObject(closeButton)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                    "))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtmoblenumber() As HtmlInputText
        Dim __ctrl As New HtmlInputText()
        Me.txtmoblenumber = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtmoblenumber"
        __ctrl.MaxLength = 20
        __ctrl.Name = "name"
        __ctrl.Value = ""
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtptdob() As HtmlInputText
        Dim __ctrl As New HtmlInputText()
        Me.txtptdob = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtptdob"
        CType(__ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "DD/MM/YYYY")
        __ctrl.MaxLength = 10
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSearch() As HtmlInputButton
        Dim __ctrl As New HtmlInputButton()
        Me.btnSearch = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "Button")
        __ctrl.ID = "btnSearch"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ActionButton ActionButton")
        __ctrl.Value = "Search"
        CType(__ctrl, IAttributeAccessor).SetAttribute("tooltip", "Search")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnClear() As HtmlInputButton
        Dim __ctrl As New HtmlInputButton()
        Me.btnClear = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "Button")
        __ctrl.ID = "btnClear"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ActionButton ActionButton")
        __ctrl.Value = "Clear"
        CType(__ctrl, IAttributeAccessor).SetAttribute("tooltip", "Clear")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control16(ByVal __ctrl As Control)
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17293, 1331, True))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As DataBoundLiteralControl
        Dim __ctrl As New DataBoundLiteralControl(2, 1)
        __ctrl.SetStaticString(0, vbCrLf & "                                                  ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                  ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control21
        Return __ctrl
    End Function

    Public Sub __DataBind__control21(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(Container.ItemIndex + 1, Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As HtmlTableCell
        Dim __ctrl As New HtmlTableCell("td")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 2%;")
        Dim indexLiteral As DataBoundLiteralControl = Me.__BuildControl__control21()
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(indexLiteral)
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As DataBoundLiteralControl
        Dim __ctrl As New DataBoundLiteralControl(2, 1)
        __ctrl.SetStaticString(0, vbCrLf & "                                                ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control23
        Return __ctrl
    End Function

    Public Sub __DataBind__control23(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(Container.DataItem("PT_NO"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "ptno"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control24
        Return __ctrl
    End Function

    Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim dataBindingExpressionBuilderTarget As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, RepeaterItem)
        dataBindingExpressionBuilderTarget.Value = Convert.ToString(Container.DataItem("PT_NO"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As HtmlTableCell
        Dim __ctrl As New HtmlTableCell("td")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 10%;")
        Dim patientNoLiteral As DataBoundLiteralControl = Me.__BuildControl__control23()
        Dim patientNoHidden As HtmlInputHidden
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(patientNoLiteral)
        patientNoHidden = Me.__BuildControl__control24()
        __parser.AddParsedSubObject(patientNoHidden)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As DataBoundLiteralControl
        Dim __ctrl As New DataBoundLiteralControl(2, 1)
        __ctrl.SetStaticString(0, vbCrLf & "                                                ")
        __ctrl.SetStaticString(1, vbCrLf & "                                             ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control26
        Return __ctrl
    End Function

    Public Sub __DataBind__control26(ByVal sender As Object, ByVal e As EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(Container.DataItem("PTC_PTNAME"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As HtmlTableCell
        Dim __ctrl As New HtmlTableCell("td")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 10%;text-transform:capitalize;")
        Dim nameLiteral As DataBoundLiteralControl = Me.__BuildControl__control26()
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(nameLiteral)
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control28() As CheckBox
        Dim __ctrl As New CheckBox()
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "margin-right: 18px;")
        __ctrl.ID = "chkRoWSelect"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "chkboxClass")
        CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "uncheckall(this)")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control27() As HtmlTableCell
        Dim __ctrl As New HtmlTableCell("td")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 2%;")
        Dim selectCheckBox As CheckBox
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        selectCheckBox = Me.__BuildControl__control28()
        __parser.AddParsedSubObject(selectCheckBox)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control19(ByVal __ctrl As HtmlTableCellCollection)
        Dim indexCell As HtmlTableCell = Me.__BuildControl__control20()
        __ctrl.Add(indexCell)
        Dim patientNoCell As HtmlTableCell = Me.__BuildControl__control22()
        __ctrl.Add(patientNoCell)
        Dim nameCell As HtmlTableCell = Me.__BuildControl__control25()
        __ctrl.Add(nameCell)
        Dim selectCell As HtmlTableCell = Me.__BuildControl__control27()
        __ctrl.Add(selectCell)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As HtmlTableRow
        Dim __ctrl As New HtmlTableRow()
        __ctrl.TemplateControl = Me
        __ctrl.ID = "trSup"
        Me.__BuildControl__control19(__ctrl.Cells)
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control17(ByVal __ctrl As Control)
        Dim row As HtmlTableRow
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        row = Me.__BuildControl__control18()
        __parser.AddParsedSubObject(row)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control29(ByVal __ctrl As Control)
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </table>" & vbCrLf & "                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlRptPtList() As Repeater
        Dim __ctrl As New Repeater()
        Me.RptPtList = __ctrl
        __ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control16))
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control17))
        __ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control29))
        __ctrl.ID = "RptPtList"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnselectpt() As HtmlInputButton
        Dim __ctrl As New HtmlInputButton()
        Me.btnselectpt = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "Button")
        __ctrl.ID = "btnselectpt"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ActionButton")
        __ctrl.Value = "Select"
        CType(__ctrl, IAttributeAccessor).SetAttribute("tooltip", "Select")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnptsearchclose() As HtmlInputButton
        Dim __ctrl As New HtmlInputButton()
        Me.btnptsearchclose = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "Button")
        __ctrl.ID = "btnptsearchclose"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ActionButton")
        __ctrl.Value = "Close"
        CType(__ctrl, IAttributeAccessor).SetAttribute("tooltip", "Close")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivPatientSearchmsg() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        Me.divPatientSearchmsg = __ctrl
        __ctrl.ID = "divPatientSearchmsg"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "divMessage")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none;    margin-top: 2%;")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDivPatientList() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        Me.DivPatientList = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "DivPatientList"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "confirmation_popup")
        __ctrl.Visible = False
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", " width: 50%;border:2px; margin-top: 6%; margin-left: 5%; position: fixed;")
        Dim mobileInput, dobInput As HtmlInputText
        Dim searchButton, clearButton As HtmlInputButton
        Dim patientRepeater As Repeater
        Dim selectButton, closeButton As HtmlInputButton
        Dim searchMessageDiv As HtmlGenericControl
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18624, 390, True))
        mobileInput = Me.__BuildControltxtmoblenumber()
        __parser.AddParsedSubObject(mobileInput)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                            </tr>" & vbCrLf & "                            <tr>" & vbCrLf & "                                 <td>Date Of Birth</td>" & vbCrLf & "                                 <td>" & vbCrLf & "                                      "))
        dobInput = Me.__BuildControltxtptdob()
        __parser.AddParsedSubObject(dobInput)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                 </td>" & vbCrLf & "                             </tr>" & vbCrLf & "                             <tr>" & vbCrLf & "                                 <td  colspan=""2"" align=""center"">" & vbCrLf & "                                     "))
        searchButton = Me.__BuildControlbtnSearch()
        __parser.AddParsedSubObject(searchButton)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                      "))
        clearButton = Me.__BuildControlbtnClear()
        __parser.AddParsedSubObject(clearButton)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19014, 377, True))
        patientRepeater = Me.__BuildControlRptPtList()
        __parser.AddParsedSubObject(patientRepeater)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & vbCrLf & "                        <div style=""text-align:center"">" & vbCrLf & "                        "))
        selectButton = Me.__BuildControlbtnselectpt()
        __parser.AddParsedSubObject(selectButton)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        closeButton = Me.__BuildControlbtnptsearchclose()
        __parser.AddParsedSubObject(closeButton)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              "))
        searchMessageDiv = Me.__BuildControldivPatientSearchmsg()
        __parser.AddParsedSubObject(searchMessageDiv)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "                       "))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control13(ByVal __ctrl As Control)
        Dim ptTypeHidden As HtmlInputHidden
        Dim patientListDiv As HtmlGenericControl
        Dim otpGenerationHidden, punSlNoHidden As HtmlInputHidden
        Dim topDiv As HtmlGenericControl
        Dim dispNameHidden As HtmlInputHidden
        Dim bottomDiv, accountDiv, otpDiv, patInfoDiv As HtmlGenericControl
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ptTypeHidden = Me.__BuildControlhidpttype()
        __parser.AddParsedSubObject(ptTypeHidden)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        otpGenerationHidden = Me.__BuildControlhidOTPgeneration()
        __parser.AddParsedSubObject(otpGenerationHidden)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        punSlNoHidden = Me.__BuildControlhidpunslno()
        __parser.AddParsedSubObject(punSlNoHidden)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19391, 584, True))
        topDiv = Me.__BuildControlSingUpTopDiv()
        __parser.AddParsedSubObject(topDiv)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        dispNameHidden = Me.__BuildControlhiddispname()
        __parser.AddParsedSubObject(dispNameHidden)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <!--PatientInfo Div -->" & vbCrLf & "                        "))
        bottomDiv = Me.__BuildControlSingUpBottomDiv()
        __parser.AddParsedSubObject(bottomDiv)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <!--User Account Div -->" & vbCrLf & "                        "))
        accountDiv = Me.__BuildControlUserAccountDiv()
        __parser.AddParsedSubObject(accountDiv)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19975, 2169, True))
        otpDiv = Me.__BuildControldivOTP()
        __parser.AddParsedSubObject(otpDiv)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
        patInfoDiv = Me.__BuildControlDivPatInfo()
        __parser.AddParsedSubObject(patInfoDiv)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                     "))
        patientListDiv = Me.__BuildControlDivPatientList()
        __parser.AddParsedSubObject(patientListDiv)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim __ctrl As New UpdatePanel()
        Me.UpdatePanel1 = __ctrl
        __ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control13))
        __ctrl.ID = "UpdatePanel1"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlfrmLogin() As HtmlForm
        Dim __ctrl As New HtmlForm()
        Me.frmLogin = __ctrl
        __ctrl.ID = "frmLogin"
        Dim scriptManagerControl As ScriptManager
        Dim updatePanelControl As UpdatePanel
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        scriptManagerControl = Me.__BuildControlScriptManager1()
        __parser.AddParsedSubObject(scriptManagerControl)
        __parser.AddParsedSubObject(New LiteralControl("      " & vbCrLf & "        <div class=""FullPage"">" & vbCrLf & "            <div class=""HeaderDiv LGShadow"">" & vbCrLf & "                <img src=""img/slides/Header.png"" style=""width:100%""/>" & vbCrLf & "            </div>" & vbCrLf & "            "))
        updatePanelControl = Me.__BuildControlUpdatePanel1()
        __parser.AddParsedSubObject(updatePanelControl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "    "))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As pp_signup_aspx)
        __ctrl.MaintainScrollPositionOnPostBack = True
        Me.InitializeCulture()
        Dim headControl As HtmlHead
        Dim formControl As HtmlForm
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf))
        headControl = Me.__BuildControl__control2()
        __parser.AddParsedSubObject(headControl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        formControl = Me.__BuildControlfrmLogin()
        __parser.AddParsedSubObject(formControl)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(22144, 2249, True))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 1794363854
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
