Imports System.Web.UI
Imports Microsoft.VisualBasic
Imports System.Xml

Partial Public Class UL_AcctSchDetl_View
    Inherits System.Web.UI.Page
    Private Function FnGetIt()
        Try
            Dim StrItComb As String
            StrItComb = Request.Form("txtGetIt").ToUpper
            Dim ColGetIt As New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(StrItComb, FnRetPageHdnVal(HdnPageQryStrVal.Value, enmPageQryStr.Screen), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ColGetIt) Then
                SetFocus("txtGetIt")
            Else
                Session("BtnTriggered") = "btnGetIt" 'To Check Getit Is Trigerred By Button Click Or Enter Key(In case of ENTER Key,Focus to be set)
                If ColGetIt("HasValues") = -1 Then
                    HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                    HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                    HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                    HdnPageQryStrVal.Value += ColGetIt("AccessRights")
                    Session(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator 'SetSessionSecurity
                    Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("ScrType") + StrSeperator 'SetSessionSecurity
                    Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("Mode") + StrSeperator 'SetSessionSecurity
                    Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields") 'SetSessionSecurity
                    Session(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")

                    If ColGetIt("SplitLength") > 1 Then
                        Select Case UCase(ColGetIt("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV" 'EV Action Screens Are Opened As Popup
                                RegisterStartupScript("OpenNewWindow", ColGetIt("PageType")) 'EV Action Screens Are Opened As Popup
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", ColGetIt("PageType")) 'New Action Screens(MOD,AUFT,VR(Later)) Are Opened As Popup
                            Case Else
                                Response.Redirect(ColGetIt("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(ColGetIt("PageType"), False)
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    'Utility Functions
    'Name			: FnChangeColValues
    'Arguments      : 1.Collection Item Name
    '				  2.Collection Item Value                  
    'Purpose		: Changes Particular Collection Item Value Only For Builder Tags 
    'Date			: 6 November 2006
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intCounter As Integer
            Dim strSourceString As Object
            For intCounter = 0 To UBound(ColnEntVar)
                If ColnEntVar(intCounter).Item("NAME") = ItemName Then
                    strSourceString = ColnEntVar(intCounter).Item("INNERTEXT")
                    ColnEntVar(intCounter).Remove("INNERTEXT") 'Removes Item From Collection
                    If Append = True Then
                        ColnEntVar(intCounter).Add(strSourceString + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intCounter).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    'Name			: FnRtnColValue
    'Arguments      : 1.Collection Item Name                  
    'Purpose		: Returns Particular Collection Item Value Only For Builder Tags 
    'Date			: 6 November 2006
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            Dim intCounter As Integer
            For intCounter = 0 To UBound(ColnEntVar)
                If ColnEntVar(intCounter).Item("NAME") = ItemName Then
                    FnRtnColValue = ColnEntVar(intCounter).Item("INNERTEXT")
                    Exit For
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    'Name			: FnIsMsgTypeExist
    'Arguments 		: 1) XML File Having Error Message(s)
    '				  2) Message Type(Ex:Process,Validation,Fatal,Confirm,Exceptions)
    'Returns		: True/False
    'Purpose		: Returns True In Case Respected Type Of Message Exist In XML File.
    'Date			: 13 February 2008
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XrDoc As New XmlDocument
            Dim XrRoot As XmlNode
            XrDoc.XmlResolver = Nothing
            XrDoc.LoadXml(StrXML)
            XrRoot = XrDoc.SelectSingleNode("ERRMSG")
            Dim NodeCount As Integer = XrRoot.SelectNodes(MsgType).Count
            If NodeCount > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XEReqEle As XmlElement
            XEReqEle = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XEReqEle.Item("BTNTYPE").InnerText
            StrDefFocus = XEReqEle.Item("DEFFOCUS").InnerText
            StrDefEvent = XEReqEle.Item("DEFEVENT").InnerText
            XEReqEle = Nothing
        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrMsgBoxScript As String = ""
            Dim StrBtnType As String
            Dim StrDefFocus As String
            Dim StrDefEvent As String
            Dim strScrType As String 'AFTER DELETE ACTION - SETS STRSCRTYPE ACCORDING TO ACTION AFTER TB ACTION WAS PERFORMED
            Dim XrDoc As New XmlDocument
            Dim XrRoot As XmlNode
            XrDoc.XmlResolver = Nothing
            XrDoc.LoadXml(StrRtnErrMsg)
            XrRoot = XrDoc.SelectSingleNode("ERRMSG")
            If XrRoot.SelectNodes("MSGBOXSET").Count > 0 Then 'If Errormessages Are Returned From Application Layer Then Take Msg Box Type From The XML
                FnMsgBoxSettings(XrDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else 'Else Decide The Msg Box Type Between BROwnException & Userdefined Msgs & Error Action(F,V)
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "E", "PB", "Z" '"D" Added For Delete & "N/M" Added For Class Variable Update
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A" 'Confirm Message Or AddEdit Success Message
                        If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions")) = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then 'Onerror We Go Back To Query Screen Retaining The Same Value
                FnRetriveFromDs() 'Just Restore The Session Value & Go To Query Screen Retaining The Same Value
            Else
                StrMsgBoxScript = "<SCRIPT language='javascript'>" & "FnDispMsg('" & Replace(Replace(Replace(Replace(StrRtnErrMsg, "\", "\\"), "'", "\'"), vbCr, "\r"), vbLf, "\n") & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "');"

                If AfterTbAction = True And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) = True Then
                    If Not ViewState("ScrType") = Nothing Then 'AFTER DELETE ACTION - SETS STRSCRTYPE ACCORDING TO ACTION AFTER TB ACTION WAS PERFORMED
                        strScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            strScrType = "Y"
                        Else
                            strScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strScrType)
                    StrMsgBoxScript += "FnAfterTBaction('" & Trim(strScrType) & "');"  'In Case Of Success Call The Function To Do The AfterTBaction After TB Action Has Been Performed

                ElseIf FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) = True Then
                    ToolTxt.Value = ViewState("PreTBAction") 'Revertback The TBAction
                    'AFTER DELETE ACTION - SETS STRSCRTYPE ACCORDING TO ACTION AFTER TB ACTION WAS PERFORMED
                    If Not ViewState("ScrType") = Nothing Then
                        strScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            strScrType = "Y"
                        Else
                            strScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strScrType)
                    StrMsgBoxScript += "objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');"
                End If
                StrMsgBoxScript += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrMsgBoxScript)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String

        Try
            Dim objXmlDoc As New XmlDocument
            Dim objXmlElement As XmlElement
            Dim objXmlNodeList As XmlNodeList
            Dim Retstr As String

            objXmlDoc.XmlResolver = Nothing
            objXmlDoc.LoadXml(XMLStr)
            objXmlNodeList = objXmlDoc.GetElementsByTagName(TagName) 'Get Tag Based On Tag Name
            objXmlElement = objXmlNodeList.Item(0)
            objXmlElement.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value 'Gets Set To The Orginal Value
            Retstr = objXmlDoc.InnerXml
            Return Retstr
        Catch
            Throw
        End Try

    End Function
    'FnGetTagValue(xmlstr,tagname )

    'NOTE:-The Function Returns The Tag Value From An Expecifie Tag From The XMLString Passed

    'ARGUMENT:- 
    '				1:- xmlstr As String :-(XML String From Which Information Is Retrieved) 
    '				2:- Tagname As String :-(Tag Name Of The Tag Whose Information Is Retrieved)

    'Date Created     :- 15 September 2005
    'Date Modified	  :- 20 September 2005
    'Return Type	  :- String
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String

        Try
            Dim objXmlDoc As New XmlDocument
            Dim NodeList As XmlNodeList
            Dim Xnode As XmlNode
            Dim Tos As Integer
            Dim CN As Integer

            'Load The String In XmlDocument Datatype
            objXmlDoc.XmlResolver = Nothing
            objXmlDoc.LoadXml(Str)
            'Get Tags According To Tagname
            NodeList = objXmlDoc.GetElementsByTagName(TagName)
            CN = 0
            Tos = NodeList.Count

            'Checks If Greter Than Zero Then Exists
            If Tos > 0 Then
                'First Occurance Of Tag
                Xnode = NodeList(CN)
                Return (Xnode.InnerXml)
            Else
                Return ("")
            End If

        Catch
            Throw
        End Try

    End Function
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim strArr(4) As String
        Try
            strArr = Split(Value, "|")
            If strArr.Length >= ForMenuOrScreenOrPathOrRights Then Return strArr(ForMenuOrScreenOrPathOrRights - 1) Else Return ""
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Dim strArr(2) As String
        Try
            Dim strUnqId As String
            strUnqId = Session("UNQID")
            strArr = objUIFunctions.FnGetUnAuthorizedId(strUnqId, ScrId, KeyFields)
            Return strArr
        Catch
            Throw
        End Try
    End Function
    Private Function FnInitScrSessions()
        Dim strQryStrVal As String
        Try
            strQryStrVal = HdnPageQryStrVal.Value
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|" 'Mnuid
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strQryStrVal, enmPageQryStr.MnuId) & "|" 'Mnuid
            End If
            If Not (Request.QueryString("SCR")) = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|" 'Screenid
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strQryStrVal, enmPageQryStr.Screen) & "|" 'screen
            End If
            If Not (Request.QueryString("MPT")) = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|" 'Menupath
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strQryStrVal, enmPageQryStr.ScreenPath) & "|" 'screenpath
            End If

            If Not (Request.QueryString("ACR")) = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR") 'ACR
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strQryStrVal, enmPageQryStr.ACR) 'ACR
            End If
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, enmPageQryStr.ACR) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, enmPageQryStr.ACR) 'Assigning Str Tag Value
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Dim strTypeCase As String
        Try
            strTypeCase = UCase(Trim(StrType))
            Select Case strTypeCase
                Case UCase("String")
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
            End Select
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            Else
                If Request.QueryString("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then
                    IsChildPage = False
                End If
            End If
            ViewState("IsChildPage") = IsChildPage
            'Using A Viewstate Var 'ChildPageStatus' To Track Where The Current Page Is A Child/Parent Page.
            'Instaed Of Checking Querystrings 'CHILD,CHILDPRMNT,CHILDPRM' .Added As A Part Of Handling BackButtonClick.
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetItAction()
        'This Function Checks If Function Keys Are Used Then On Overriding Values Through URL May Cause Disturbance Between Getit & Function Keys.Hence Getit Action Value Values Added To Collection After The Custom Validation Of Getit
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, enmPageQryStr.Screen)
            If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"))
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

End Class
