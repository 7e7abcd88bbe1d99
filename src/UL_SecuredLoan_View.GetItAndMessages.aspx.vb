' Code-behind for the secured loan view page that handles its toolbar get-draft, history and
' unauthorised actions, the Get It jump to another screen, and the display of XML-based messages.
' It keeps screen state in the array of collections `ColnEntVar`, where each entry holds a NAME
' and an INNERTEXT, and in a pipe-separated hidden field that stores menu id, screen id, menu path
' and access rights. Toolbar actions read and write the "evOprtnTag" entry through `FnRtnColValue`
' and `FnChangeColValues` to decide between redirecting and acting in place. Message display
' parses the ERRMSG XML in `StrRtnErrMsg` and emits a client script that shows a dialog and may
' rebuild the toolbar.
Imports WELNONOFRW.FRW
Imports ClosedXML.Excel
Imports System.Web
Imports System.Web.UI.WebControls

Imports System.Web.UI
Imports System.Xml
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports OM_LOANS
Imports DAL_LOANS
Partial Class UL_SecuredLoan_View
    Inherits System.Web.UI.Page


#Region "Variables"


    'Child Screens


#End Region


#Region "Methods"

#Region "FnGHUToolBarAction"


    ''' <summary>
    ''' Runs the toolbar action held in `ToolTxt` ("G", "H" or "U"); the `Action` argument is not
    ''' read. From view mode ("V") it redirects to the add page, and from any other mode it runs the
    ''' matching procedure in place. `blnFrmShowMsg` suppresses the audit entry.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            ' The four values are split from the hidden field so they can be forwarded on the
            ' redirect query string.
            Dim strPreviousMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim strPreviousScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim strPreviousMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim strPreviousAccRight As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            If ToolTxt.Value.Trim = "G" Then
                If Not blnFrmShowMsg Then
                    'Insert Into auditrial 
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                ' In view mode the action letter is left in Session under the screen id plus
                ' "CALLED", so the target page can see which action sent it there.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strPreviousScreenId + "CALLED", "G")
                    ' The tag is changed before the entity columns and dataset fields are stored,
                    ' so the stored state already carries the new mode.
                    FnChangeColValues("evOprtnTag", "G")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        ' Passing False to Redirect lets the request finish without ending the
                        ' response; CHILD=YES is added only for child pages.
                        Response.Redirect(StrAddPageName & "?ACR=" & strPreviousAccRight & "&MID=" & strPreviousMenuId & "&SCR=" & strPreviousScreenId & "&MPT=" & strPreviousMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strPreviousAccRight & "&MID=" & strPreviousMenuId & "&SCR=" & strPreviousScreenId & "&MPT=" & strPreviousMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If

                Else
                    ' Outside view mode the page stays where it is: the tag is set, the draft is
                    ' loaded, and the state is stored again.
                    FnChangeColValues("evOprtnTag", "G")
                    Call ProcGetDraftAction()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then
                    'Insert Into auditrial 
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strPreviousScreenId + "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strPreviousAccRight & "&MID=" & strPreviousMenuId & "&SCR=" & strPreviousScreenId & "&MPT=" & strPreviousMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strPreviousAccRight & "&MID=" & strPreviousMenuId & "&SCR=" & strPreviousScreenId & "&MPT=" & strPreviousMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If

                Else
                    FnChangeColValues("evOprtnTag", "H")
                    Call ProcGetHistoryAction()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not blnFrmShowMsg Then
                    'Insert Into auditrial 
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strPreviousScreenId + "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strPreviousAccRight & "&MID=" & strPreviousMenuId & "&SCR=" & strPreviousScreenId & "&MPT=" & strPreviousMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strPreviousAccRight & "&MID=" & strPreviousMenuId & "&SCR=" & strPreviousScreenId & "&MPT=" & strPreviousMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If

                Else
                    FnChangeColValues("evOprtnTag", "U")
                    Call ProcGetUnauthorised()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

   



#Region "BtnGetIt Action"

    ''' <summary>
    ''' Handles the Get It box: it looks up the typed screen code, stores the target's details in
    ''' Session, then either opens the target in a new window or redirects to it.
    ''' </summary>
    Private Function FnGetIt()
        Try
            'Get input
            Dim ScreenID As String = Request.Form("txtGetIt").ToUpper
            Dim colScreenDtls As New Collection
            'Get the details 
            colScreenDtls = objUIFunctions.FnGetItCommon(ScreenID, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))

            ' ' colScreenDtls("HasValues") value -1 if record was found and 0 if not/invalid input
            If IsNothing(colScreenDtls) Then SetFocus("txtGetIt") : Exit Function
            ' Set only after the lookup returned a collection, so an empty lookup leaves just the
            ' focus change.
            Session("BtnTriggered") = "btnGetIt"

            If colScreenDtls("HasValues") = -1 Then     ' ' record was found
                Dim savedValue As String
                ' The hidden field is overwritten with the target's menu id, screen id, menu path
                ' and access rights while the navigation is set up, then restored from
                ' `savedValue` at the end.
                savedValue = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = (colScreenDtls("MnuId")) + "|"
                HdnPageQryStrVal.Value += (colScreenDtls("ScreenId")) + "|"
                HdnPageQryStrVal.Value += (colScreenDtls("MenuPath")) + "|"
                HdnPageQryStrVal.Value += (colScreenDtls("AccessRights"))
                ' The target reads one string in this order: acronym, screen type, mode and key
                ' fields, with `StrSeperator` between each.
                Session.Item(colScreenDtls("ScreenId") & "CALLED") = colScreenDtls("ScrAcronym") + StrSeperator
                Session.Item(colScreenDtls("ScreenId") & "CALLED") += colScreenDtls("ScrType") + StrSeperator
                Session.Item(colScreenDtls("ScreenId") & "CALLED") += colScreenDtls("Mode") + StrSeperator
                Session.Item(colScreenDtls("ScreenId") & "CALLED") += colScreenDtls("KeyFields")


                Session(colScreenDtls("ScreenId") & "PrntTlBarAXN") = colScreenDtls("Mode")

                ' When "SplitLength" is 1 or less the page always redirects; otherwise screen
                ' types "EV" and "N" open a new window through a startup script, and "EV" also
                ' sets Session("evScrType").
                If colScreenDtls("SplitLength") > 1 Then
                    Select Case UCase(colScreenDtls("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", colScreenDtls("PageType"))

                        Case "N"
                            RegisterStartupScript("OpenNewWindow", colScreenDtls("PageType"))

                        Case Else
                            Response.Redirect(colScreenDtls("PageType"), False)

                    End Select
                Else
                    Response.Redirect(colScreenDtls("PageType"), False)
                End If

                ' Reached even after a redirect, because Redirect is called with False and does
                ' not stop execution.
                HdnPageQryStrVal.Value = savedValue

            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "To Change Column Values"
    ''' <summary>
    ''' Sets the INNERTEXT of every `ColnEntVar` entry whose NAME equals `ItemName`; with `Append`,
    ''' the new text is joined to the old one, for example "AB" plus "C" gives "ABC".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intLoopCnt As Integer
            Dim values

            For intLoopCnt = 0 To UBound(ColnEntVar)
                If ColnEntVar(intLoopCnt).Item("NAME") = ItemName Then
                    values = ColnEntVar(intLoopCnt).Item("INNERTEXT")
                    ' A VB Collection item cannot be replaced by key, so the old item is removed
                    ' and a new one is added under the same "INNERTEXT" key.
                    ColnEntVar(intLoopCnt).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intLoopCnt).Add(values + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intLoopCnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "To Retrieve The One Column Inner Text Value"
    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches; if `ColnEntVar` is Nothing or
    ''' no entry matches, it returns "".
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim intLoopCnt As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                For intLoopCnt = 0 To UBound(ColnEntVar)
                    If ColnEntVar(intLoopCnt).Item("NAME") = ItemName Then
                        Return ColnEntVar(intLoopCnt).Item("INNERTEXT")
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Message XML Functions"
    ''' <summary>
    ''' True when the ERRMSG root has at least one direct child named `MsgType`. Callers upper-case
    ''' both the XML and the type, so the match ignores the original case.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim mXMLDoc As System.Xml.XmlDocument
        Dim XMLMsgNode As System.Xml.XmlNode
        Dim XmlMsgs As XmlNodeList
        Try
            mXMLDoc = New System.Xml.XmlDocument
            ' With no resolver, external resources are not fetched while the string is loaded; the
            ' other XML helpers do the same.
            mXMLDoc.XmlResolver = Nothing
            mXMLDoc.LoadXml(StrXML)
            XMLMsgNode = mXMLDoc.SelectSingleNode("ERRMSG")
            XmlMsgs = XMLMsgNode.SelectNodes(MsgType)
            If XmlMsgs.Count > 0 Then FnIsMsgTypeExist = True
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads button type, default focus and default event from ERRMSG/MSGBOXSET into the three
    ''' ByRef arguments.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim Node As XmlElement

        Try
            Node = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")

            StrBtnType = Node.Item("BTNTYPE").InnerText
            StrDefFocus = Node.Item("DEFFOCUS").InnerText
            StrDefEvent = Node.Item("DEFEVENT").InnerText

            Node = Nothing

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Shows the message in `StrRtnErrMsg` as a client dialog. Button settings come from the
    ''' MSGBOXSET element if the XML has one; otherwise they follow `Action`. `AfterTbAction` allows
    ''' the toolbar follow-up for "Process" messages.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim StrBtnTyp As String
        Dim StrDefFocus As String
        Dim StrDefEvent As String
        Dim CustomMessage As String
        ' This local hides any page-level `StrScrType`, so only the value chosen here reaches
        ' `HdnScrType` and the script.
        Dim StrScrType As String


        Dim mXMLDoc As New System.Xml.XmlDocument
        Dim XMLMsgNode As System.Xml.XmlNode
        Dim StrMsgscript As String


        Try
            mXMLDoc.XmlResolver = Nothing
            mXMLDoc.LoadXml(StrRtnErrMsg)
            XMLMsgNode = mXMLDoc.SelectSingleNode("ERRMSG")
            'Get Message Type 
            If XMLMsgNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(mXMLDoc, StrBtnTyp, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnTyp = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' For "C", "A" and "E", BRExceptions messages get resource text P038
                        ' appended to MSGVALUE and become a yes/no prompt that defaults to "no";
                        ' any other message gets a plain OK.
                        If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnTyp = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnTyp = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    Case "CN"
                        ' "CN" asks a yes/no question only when the page has child pages, and then
                        ' uses resource text P039 as the custom message.
                        If blnHasChildPage Then
                            CustomMessage = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnTyp = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "yes"
                        Else
                            StrBtnTyp = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select

            End If


            ' An "E" action with an empty MSGVALUE shows no dialog and reloads the fields from the
            ' dataset instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' The message XML is encoded as a JavaScript string so its quotes cannot end the
                ' script literal.
                StrMsgscript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnTyp & "', '" & "Alert" & "',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & CustomMessage & "');"

                ' After a toolbar action, "Process" messages also call `FnAfterTBaction`. The
                ' screen type comes from ViewState, or is "Y"/"N" depending on `blnHasChildPage`.
                If AfterTbAction And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) Then
                    If Not ViewState("ScrType") = Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrMsgscript = StrMsgscript & "FnAfterTBaction('" & Trim(StrScrType) & "');"
                Else
                    ' For "Validations" messages the toolbar returns to the action stored before
                    ' the current one and is rebuilt on the client.
                    If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) Then
                        ToolTxt.Value = ViewState("PreTBAction")
                        If Not ViewState("ScrType") = Nothing Then
                            StrScrType = ViewState("ScrType")
                        Else
                            If blnHasChildPage Then
                                StrScrType = "Y"
                            Else
                                StrScrType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(StrScrType)
                        StrMsgscript = StrMsgscript & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                    End If

                End If


                StrMsgscript = StrMsgscript & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrMsgscript)
                ' The message is kept in ViewState so it is still available on the next postback.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function


    'Function To set tag values like success codes or custom messages xml.
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim objDoc As XmlDocument
        Dim objNode As XmlElement

        Try
            'Create object of xml document class 
            objDoc = New XmlDocument
            objDoc.XmlResolver = Nothing
            'Load xml of success node into xml document object
            objDoc.LoadXml(XMLStr)
            'get the element node of the given tag name
            objNode = objDoc.GetElementsByTagName(TagName).Item(0)
            ' The new content is MSGVALUE's current text followed by `value`, whatever `TagName`
            ' names. For example, MSGVALUE "Saved." plus " Continue?" gives "Saved. Continue?".
            objNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            FnSetTagValue = objDoc.InnerXml
        Catch
            Throw
        End Try
    End Function


    ' Function To Get xml information based on tag name
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim objDoc As XmlDocument
        Dim objNodeList As XmlNodeList

        Try
            objDoc = New XmlDocument
            objDoc.XmlResolver = Nothing
            objDoc.LoadXml(Str)
            objNodeList = objDoc.GetElementsByTagName(TagName)
            If objNodeList.Count > 0 Then
                FnGetTagValue = objNodeList(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Return The Exact Values Of Requested Value Set"
    ''' <summary>
    ''' Returns the 1-based field from a pipe-separated string. For example, "A|B|C" with position 2
    ''' gives "B", and with position 4 gives "" because only three parts exist; an empty string with
    ''' position 1 gives "".
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String

        ' The declared size has no effect, because `Split` replaces the array.
        Dim StrSplitArr(4) As String

        Try
            StrSplitArr = Split(Value, "|")

            If StrSplitArr.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrSplitArr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnGetUnAuthorizedId"
    ''' <summary>
    ''' Passes the session's UNQID as the entity id, with the screen id and key fields, to the
    ''' shared lookup and returns its result unchanged.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim strEvEntityID As String = Session("UNQID")
            Return objUIFunctions.FnGetUnAuthorizedId(strEvEntityID, ScrId, KeyFields)
        Catch
            Throw
        End Try
    End Function
#End Region

#End Region

End Class
