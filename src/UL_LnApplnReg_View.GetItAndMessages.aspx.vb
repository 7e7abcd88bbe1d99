Option Explicit On

#Region "Namespace"
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Xml.XPath
Imports System.IO.Directory

Imports TTClsLibrary.clsAuthSettings
Imports TTClsLibrary.clsDataClasses.DAODBPrvdr
Imports TTClsLibrary.clsExceptionClasses.clsCklstExcp
Imports TTClsLibrary.clsExceptionClasses.clsRtnException
Imports TTClsLibrary.clsExceptionClasses.clsALLError
Imports TTClsLibrary.clsExceptionClasses.clsGblMangrExcp
Imports TTClsLibrary.ClsXMLCnvResult2Err
Imports TTClsLibrary.clsGblModuleVariables
Imports TTClsLibrary.clsHashTblClass
Imports TTClsLibrary.clsOutLookEmailHdr
Imports WELNONOFRW.FRW

Imports TTSHARED.SYSTEM.LOANS
Imports TTSHARED.SYSTEM.LOANS.OM
Imports System.Web.Security.AntiXss

Imports WELNONOFRW
Imports WELNONO.TTBaseClass

#End Region

Partial Class UL_LnApplnReg_View
    Inherits System.Web.UI.Page

#Region "Local Variables"


    'Private Declarations

#End Region

#Region "Controls"
#End Region

#Region "Screen Level Functions"
    '*********Following functions are must for every screen*********

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' Handles the "G", "U" and "H" toolbar actions, all in the same pattern; any other ToolTxt
        ' value does nothing. The four parts of the pipe-separated hidden query field are read
        ' first, because the view-mode branches rebuild the query string from them. Exceptions are
        ' rethrown to the calling event handler, which publishes them and redirects to the error
        ' page.
        Try
            Dim StrMnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), StrMPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT), StrAcsRts As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            If ToolTxt.Value.Trim = "G" Then
                ' The audit row is written only when blnFrmShowMsg is False, so a replay of the
                ' action after a message confirmation is not audited a second time.
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                ' In view mode the action does not run here. The chosen action is recorded under
                ' the screen id plus "CALLED", and the tag, entity collection and dataset are
                ' saved to session before redirecting, so the add page can pick them up.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Passing False means the current request is not ended, so execution
                        ' continues after the redirect. The child flag is passed on as CHILD=YES.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' Outside view mode the action runs in place. State is stored afterwards so
                    ' the result survives the next postback.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "H" Then
                ' Same pattern as "G", with the "History" audit name and the history procedure.
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "U" Then
                ' Same pattern again, with the "GetUnauthorised" audit name and the
                ' unauthorised-record procedure.
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            End If


        Catch
            Throw
        End Try
    End Function

    'This function redirects to doc screen based on Go to button press
    Private Function FnGetIt()
        Try
            ' The typed acronym is upper-cased before the lookup. If the form has no txtGetIt
            ' field, ToUpper raises an error, and the button handler turns that into the error
            ' page.
            Dim StrGetItAcr As String = Request.Form("txtGetIt").ToUpper, StrScrTyp As Object, objDic As Microsoft.VisualBasic.Collection
            objDic = New Microsoft.VisualBasic.Collection

            ' A Nothing result means no target was found. Focus goes back to the text box and
            ' nothing else changes.
            objDic = objUIFunctions.FnGetItCommon(StrGetItAcr, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(objDic) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            ' On the next first load of this page, Page_Load sees this value, removes it and runs
            ' FnGetItAction.
            Session("BtnTriggered") = "btnGetIt"

            ' The navigation is prepared only when HasValues equals -1.
            If objDic("HasValues") = -1 Then
                Dim StrOrgPageQryStrValues As String
                ' The hidden field is filled with the target's menu, screen, path and rights in
                ' that order, and is restored from this copy at the end.
                StrOrgPageQryStrValues = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = objDic("MnuId") + "|"
                HdnPageQryStrVal.Value += objDic("ScreenId") + "|"
                HdnPageQryStrVal.Value += objDic("MenuPath") + "|"
                HdnPageQryStrVal.Value += objDic("AccessRights") 'e.g: "156|123|Com>KLN|0A0A0A0A"
                ' The target's CALLED key holds acronym, screen type, mode and key fields joined
                ' by StrSeperator. Page_PreRender of the target removes this key, along with
                ' PrntTlBarAXN, on its first load.
                Session(objDic("ScreenId") & "CALLED") = objDic("ScrAcronym") + StrSeperator 'Postback called thru dblclick of grid or through go to txtbox
                Session(objDic("ScreenId") & "CALLED") += objDic("ScrType") + StrSeperator 'Y or N whether child screen 
                Session(objDic("ScreenId") & "CALLED") += objDic("Mode") + StrSeperator 'View or edit
                Session(objDic("ScreenId") & "CALLED") += objDic("KeyFields")

                ' Page_Load reads this mode back as the parent toolbar action when going up from a
                ' child page.
                Session(objDic("ScreenId") & "PrntTlBarAXN") = objDic("Mode")

                ' PageType is used as a script for the new-window cases and as a URL for the
                ' redirect. "EV" also sets evScrType, which Page_Load moves into ViewState and
                ' then clears.
                If objDic("SplitLength") > 1 Then
                    StrScrTyp = UCase(objDic("ScrType"))

                    If StrScrTyp = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", objDic("PageType"))
                    ElseIf StrScrTyp = "N" Then
                        RegisterStartupScript("OpenNewWindow", objDic("PageType"))
                    Else
                        Response.Redirect(objDic("PageType"), False)
                    End If
                Else
                    Response.Redirect(objDic("PageType"), False)
                End If

                HdnPageQryStrVal.Value = StrOrgPageQryStrValues
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' ColnEntVar is an array of Collections, each with "NAME" and "INNERTEXT" keys, and it must be
    ''' loaded before this is called. Every entry with a matching name is updated, not just the
    ''' first one. With Append, the old text "AB" and the value "C" give "ABC".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i As Integer, StrInnerText

            For i = 0 To UBound(ColnEntVar)
                If ColnEntVar(i)("NAME") = ItemName Then
                    StrInnerText = ColnEntVar(i)("INNERTEXT")
                    ' A Collection item cannot be reassigned by key, so the old value is removed
                    ' and the new one added under the same key.
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add(StrInnerText + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next i
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the first matching value, or "" when the array is Nothing or no name matches.
    ''' Callers often test only the first character, for example "V" for view.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim i As Integer
            FnRtnColValue = ""

            If Not IsNothing(ColnEntVar) Then
                For i = 0 To UBound(ColnEntVar)
                    If ColnEntVar(i)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(i)("INNERTEXT")
                        Exit For
                    End If
                Next i
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Counts the direct children of the root ERRMSG element whose names match MsgType, ignoring
    ''' case. For example, &lt;ERRMSG&gt;&lt;VALIDATIONS/&gt;&lt;/ERRMSG&gt; with "Validations"
    ''' returns True. If nothing matches, the result stays False.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XNod As XmlNode, XDoc As New XmlDocument, IntNodCnt As Integer
        Try
            ' With no resolver, external DTDs and entities are not fetched while the string is
            ' parsed.
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            XNod = XDoc.SelectSingleNode("ERRMSG")
            For Each XChild As XmlNode In XNod.ChildNodes
                If UCase(XChild.Name) = UCase(MsgType) Then IntNodCnt += 1
            Next
            If IntNodCnt > 0 Then FnIsMsgTypeExist = True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the button type, default focus and default event from ERRMSG/MSGBOXSET into the ByRef
    ''' arguments. Each of the three child elements must be present, or reading InnerText fails.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim XElm As XmlElement
        Try
            XElm = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XElm.Item("BTNTYPE").InnerText
            StrDefFocus = XElm.Item("DEFFOCUS").InnerText
            StrDefEvent = XElm.Item("DEFEVENT").InnerText
            XElm = Nothing
        Catch
            Throw
        End Try
    End Function

    'This function shows message strip as per error list in hidden field
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False) 'Post changes to tool bar button objects
        ' Parses StrRtnErrMsg, picks the message buttons, builds a FnDispMsg startup script and
        ' may add a toolbar call. The message is then kept in ViewState so
        ' btnHdnErrMsg_ServerClick can see which message types were answered. Button settings
        ' carried in the message take priority over the ones chosen by Action.
        Dim NodErrMsg As XmlNode, StrScript As String, StrScrType As String, StrDefEvent As String, StrBtnType As String
        Dim StrDefFocus As String, bln_ExceptionExists As Boolean, StrChildMsg As String
        Try

            'Checking whether Ret Err Msg contains any error msg or not
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            NodErrMsg = XDoc.SelectSingleNode("ERRMSG")

            'Set the buttons based on Message Box Settings of xml message
            If NodErrMsg.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else

                'Setting the Buttons based on Action
                Select Case Action
                    ' Read, navigation and other non-saving actions get a single OK button.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P" : StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"

                    Case "C", "A", "E"
                        ' For the "C", "A" and "E" actions, business-rule exceptions get resource
                        ' text P038 appended to MSGVALUE and a yes/no prompt that defaults to
                        ' "no". A "Y" answer is handled later as an override.
                        bln_ExceptionExists = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If bln_ExceptionExists Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If

                    Case "CN"
                        ' On "CN" with child pages, resource text P039 goes into the extra
                        ' child-message argument, and the prompt defaults to "yes".
                        If blnHasChildPage Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If


                End Select

            End If

            '' call RetriveFromDs to show addl msg text if any might not required for CBS screens
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                ' An "E" action with an empty MSGVALUE shows no message. The fields are refreshed
                ' from the dataset and the method returns before ViewState is updated.
                FnRetriveFromDs()
                Exit Function
            End If

            ' Every value is JavaScript-string-encoded so that quotes or backslashes in the
            ' message cannot end the single-quoted literals. The script tag stays open so more
            ' calls can be appended.
            StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & System.Web.HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefEvent) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
            ' After a toolbar action that produced a Process message, the screen type comes from
            ' ViewState. If none is stored, it is "Y" when child pages exist and "N" otherwise,
            ' and FnAfterTBaction receives it.
            If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                If ViewState("ScrType") <> Nothing Then
                    StrScrType = ViewState("ScrType")
                Else
                    If blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                End If

                HdnScrType.Value = Trim(StrScrType)
                StrScript = StrScript & "FnAfterTBaction('" & System.Web.HttpUtility.JavaScriptStringEncode(Trim(StrScrType)) & "');"
            Else 'in the case of message as Vallidation failed,main screen to be shown for further action
                If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ' A validation failure puts the toolbar back to its previous action and
                    ' rebuilds the buttons, so the main screen stays editable.
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript = StrScript & "objTB.Build('" & System.Web.HttpUtility.JavaScriptStringEncode(Trim(StrScrType)) & "');" & "objTB.fnChangeTBBtn('" & System.Web.HttpUtility.JavaScriptStringEncode(Trim(StrScrType)) & "');"
                End If
            End If

            StrScript += "</SCRIPT>"

            ' All of this goes in one script under the "ErrorMsg" key. A second registration under
            ' the same key in the same request is ignored by ASP.NET.
            RegisterStartupScript("ErrorMsg", StrScript)

            ' btnHdnErrMsg_ServerClick reads this copy on the postback that answers the message.
            ViewState("StrRtnErrMsg") = StrRtnErrMsg

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Replaces the inner XML of the first TagName element with the current MSGVALUE text followed
    ''' by value. With TagName "MSGVALUE", this appends to the message. The value is set as inner
    ''' XML, so any markup in it is parsed.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim XDoc As New XmlDocument, XElm As XmlElement
        Try
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            XElm = XDoc.GetElementsByTagName(TagName).Item(0)
            XElm.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Searches the whole document and returns the inner XML of the first matching element, or ""
    ''' when there is none.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XDoc As New XmlDocument, XNodLst As XmlNodeList
        Try
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            XNodLst = XDoc.GetElementsByTagName(TagName)
            If XNodLst.Count > 0 Then
                Return XNodLst.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The position is 1-based. For "156|123|Com&gt;KLN|0A0A0A0A", position 2 gives "123" and
    ''' position 5 gives "". An empty input splits into one empty part, so position 1 gives "". A
    ''' position of 0 or less fails on the index.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrOnePairArr(4) As String
            StrOnePairArr = Split(Value, "|")
            If StrOnePairArr.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrOnePairArr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    'used to call for unauthorised records based on screen id and key fields
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        ' The lookup uses Session("UNQID"), which Page_Load sets to the session id. The sized
        ' array is replaced by whatever array the shared function returns.
        Try
            Dim UnAuthData(2) As String
            Dim StrUnqId As String
            StrUnqId = Session("UNQID")
            UnAuthData = objUIFunctions.FnGetUnAuthorizedId(StrUnqId, ScrId, KeyFields)
            Return UnAuthData
        Catch
            Throw
        End Try
    End Function

#End Region


End Class
