' Code-behind for a loan-mortgage entry page that handles toolbar requests for draft, history and
' unauthorised records, the "get it" jump to another screen, a store of enterprise variables, and
' the message box built from an XML error string. The hidden field HdnPageQryStrVal carries menu
' id, screen id, menu path and access rights as pipe-separated parts, which FnRetPageHdnVal reads
' by position. Enterprise variables live in ColnEntVar, an array of collections keyed NAME and
' INNERTEXT, read by FnRtnColValue and written by FnChangeColValues. FnShowMsgPage loads
' StrRtnErrMsg, picks buttons and registers a startup script, using the XML helpers below it. Each
' Catch rethrows to the caller unchanged.
#Region "References"
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Web.Security
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Math
Imports System.Data.SqlTypes
Imports Microsoft.VisualBasic

#Region "THEMEPROCS NameSpace"

Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTBusinessLogic
Imports OM_LOANS.OM.LOANS
Imports DAL_LOANS.DAL.LOANS
Imports DAL_LOANS
Imports OM_LOANS.OM.OMValidation
Imports WELNONO.UsrCntrls.UI

#End Region

#End Region

Partial Public Class UL_LoanMort_Add
    Inherits System.Web.UI.Page

    ' UI functions Library.

    'Global Objects


    'For Passing Rtn Error Msgs 


    'Global Multidimensional Array having Enterprise Varibles

    'Set Trueof those Screen that are Secondary Screen opens as a child of other Screen (In calling from Menu this value will be False)

    'Checks Page Having Child Page Blocks

    'Global Variable Used to Store AddPage Name

#Region "Page Level Attributes"

#Region "FnGHUToolBarAction - Get History Unauthorized Function Call on Toolbar Click"
    'This member is for Invoking Get Draft, History, Unauthorized
    ' on Click Toolbar items in Add,Edit,View Mode Only. 
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' Branches on the toolbar code in ToolTxt: "G" draft, "H" history, "U" unauthorised; any
        ' other code does nothing. In view mode the request is handed to the add page by redirect;
        ' in other modes the matching Proc routine runs on this page.
        Try
            Dim StrMenuId As String
            Dim StrScrId As String
            Dim StrMenuPath As String
            Dim StrMnuOptSetting As String
            ' All four values come from the same pipe-separated hidden field, so they describe the
            ' screen currently shown, not the one the toolbar may open.
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrMnuOptSetting = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    ' Audit is skipped when blnFrmShowMsg is True, so a request that re-enters
                    ' from the message flow is not logged twice.
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                ' "V" means the page is in view mode, where the action cannot run in place, so it
                ' is recorded in Session under the screen id plus "CALLED" for the add page to
                ' pick up.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' The tag is changed before these two calls so that whatever they persist
                    ' already carries the new operation tag when the add page loads.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

					' Child pages add CHILD=YES so the target page keeps behaving as a child of
					' its caller.
					If IsChildPage Then
                        ' Passing False to Redirect lets the request finish normally instead of
                        ' aborting the thread; nothing in this method runs after the call.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrMnuOptSetting & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
					Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrMnuOptSetting & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
					End If

                Else
                    ' Outside view mode the tag is set first, then the action runs and the updated
                    ' state is saved.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
					If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrMnuOptSetting & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
					Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrMnuOptSetting & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
					End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
					If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrMnuOptSetting & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
					Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrMnuOptSetting & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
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

#End Region

#Region "FnGetIt - Call while Click on Redirect button"

    ''' <summary>
    ''' Jumps to the screen whose id the user typed in txtGetIt. FnGetItCommon checks it against the
    ''' current screen, user and job role; Nothing means the jump is refused and focus returns to
    ''' the text box.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrScrId As String
            Dim ClnMnuDtls As Collection

            ' Upper-cased so screen ids typed in any case resolve the same way.
            StrScrId = Request.Form("txtGetIt").ToUpper()
            ClnMnuDtls = New Collection
            ClnMnuDtls = objUIFunctions.FnGetItCommon(StrScrId, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ClnMnuDtls) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            ' Marks the postback as caused by this button so later handling can tell it apart from
            ' toolbar actions.
            Session.Item("BtnTriggered") = "btnGetIt"
            ' -1 is the integer value of True in Visual Basic, so this branch runs only when
            ' details were found.
            If ClnMnuDtls.Item("HasValues") = -1 Then
                Dim StrOldPgQryStr As String
                StrOldPgQryStr = HdnPageQryStrVal.Value
                ' The hidden field is rebuilt for the target screen in the same order the page
                ' reads it: menu id, screen id, menu path, access rights.
                HdnPageQryStrVal.Value = ClnMnuDtls.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += ClnMnuDtls.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += ClnMnuDtls.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += ClnMnuDtls.Item("AccessRights")
                ' The target screen receives its acronym, type, mode and key fields as one string
                ' joined by StrSeperator, stored under its screen id plus "CALLED".
                Session.Item(ClnMnuDtls.Item("ScreenId") & "CALLED") = ClnMnuDtls.Item("ScrAcronym") + StrSeperator
                Session.Item(ClnMnuDtls.Item("ScreenId") & "CALLED") += ClnMnuDtls.Item("ScrType") + StrSeperator
                Session.Item(ClnMnuDtls.Item("ScreenId") & "CALLED") += ClnMnuDtls.Item("Mode") + StrSeperator
                Session.Item(ClnMnuDtls.Item("ScreenId") & "CALLED") += ClnMnuDtls.Item("KeyFields")

                Session.Item(ClnMnuDtls.Item("ScreenId") & "PrntTlBarAXN") = ClnMnuDtls.Item("Mode")

                ' With more than one split part, types "EV" and "N" open a new window through a
                ' startup script, and every other case redirects in the same window.
                If ClnMnuDtls.Item("SplitLength") > 1 Then
                    If UCase(ClnMnuDtls.Item("ScrType")) = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", ClnMnuDtls.Item("PageType"))
                    ElseIf UCase(ClnMnuDtls.Item("ScrType")) = "N" Then
                        RegisterStartupScript("OpenNewWindow", ClnMnuDtls.Item("PageType"))
                    Else
                        Response.Redirect(ClnMnuDtls.Item("PageType"), False)
                    End If
                Else
                    Response.Redirect(ClnMnuDtls.Item("PageType"), False)
                End If
                ' The caller's own value is restored so this page keeps its own menu context after
                ' the jump is set up.
                HdnPageQryStrVal.Value = StrOldPgQryStr
            End If
        Catch

            Throw
        End Try
    End Function
#End Region

#Region "FnChangeColValues - Modify the Collection Item Value"
    ' 'This Function is used for Compression Create Update Collection Object
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        ' Sets the INNERTEXT of every entry whose NAME matches, not just the first; if no entry
        ' matches, nothing changes.
        Try
            Dim intLatBoundColn As Integer
            Dim intCnt As Integer
            Dim StrIniVal As Object
            intLatBoundColn = UBound(ColnEntVar)
            For intCnt = 0 To intLatBoundColn
                If ColnEntVar(intCnt).Item("NAME") = ItemName Then
                    StrIniVal = ColnEntVar(intCnt).Item("INNERTEXT")
                    ' A VB Collection item cannot be replaced in place, so the old value is
                    ' removed and re-added under the same key.
                    ColnEntVar(intCnt).Remove("INNERTEXT")
                    If Append = True Then
                        ' With Append the new text follows the old one, e.g. "AB" with "C" gives
                        ' "ABC".
                        ColnEntVar(intCnt).Add(StrIniVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intCnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch

            Throw
        End Try
    End Function


#End Region

#Region "FnRtnColValue - Return Collection Inner Item Value"
    'This function is used to Find Inner Text for Coln Eitem mentioned
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        ' Returns the INNERTEXT of the first entry whose NAME matches, or "" when ColnEntVar is
        ' Nothing or no entry matches.
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                Dim LngUBColn As Integer
                Dim IntCnt As Integer
                LngUBColn = UBound(ColnEntVar)
                For IntCnt = 0 To LngUBColn
                    If ColnEntVar(IntCnt).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(IntCnt).Item("INNERTEXT")
                        Exit For
                    End If
                Next

            End If
        Catch

            Throw
        End Try
    End Function
#End Region

#End Region

#Region "ScreenLevel or Utility Functions"

#Region "FnIsMsgTypeExist - Checks the Message Type Exists in Error Msg"
    ''' <summary>
    ''' Returns True when the root ERRMSG has at least one child element named MsgType; otherwise it
    ''' falls through and returns False.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim xmlDoc As XmlDocument
        Dim objNode As XmlNode
        Dim intcnt As Integer
        Try

            xmlDoc = New XmlDocument
            ' With no resolver, the parser does not fetch external resources the XML refers to;
            ' the other XML helpers below do the same.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(StrXML)
            ' XPath names are case-sensitive: the root must be ERRMSG and the type spelt as the
            ' message's element, or objNode is Nothing and the next line throws.
            objNode = xmlDoc.SelectSingleNode("ERRMSG")
          
            intcnt = objNode.SelectNodes(MsgType).Count
            If intcnt > 0 Then
                Return True
            End If

        Catch

            Throw
        End Try
    End Function
#End Region

#Region " FnMsgBoxSettings Sets the message button flag, default focus and event in message screen "
    ''' <summary>
    ''' Copies the three message-box settings from ERRMSG/MSGBOXSET into the ByRef arguments; each
    ''' of BTNTYPE, DEFFOCUS and DEFEVENT must exist, or a NullReferenceException is raised.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim MsgboxSet As XmlElement
        Try

            MsgboxSet = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = MsgboxSet("BTNTYPE").InnerText
            StrDefFocus = MsgboxSet("DEFFOCUS").InnerText
            StrDefEvent = MsgboxSet("DEFEVENT").InnerText
            MsgboxSet = Nothing
        Catch

            Throw
        End Try
    End Function


#End Region

#Region "FnShowMsgPage - Set Values and Open Error Page with Proper Values"


    ''' <summary>
    ''' Settings given in the message's own MSGBOXSET take priority; otherwise buttons depend on the
    ''' action code. An action code not listed leaves the three settings Nothing, and they join the
    ''' script as empty strings.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim TypeArr(6) As String
        Dim StrErrMsg As String
        Dim objNode As XmlNode
        Dim StrChildMsg As String
        Dim StrTypeDtls As String
        Dim StrDefFocus As String
        Dim StrDefEvent As String
        Dim StrBtnType As String

        Try
            Dim xmlDoc As XmlDocument
            xmlDoc = New XmlDocument
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(StrRtnErrMsg)
            objNode = xmlDoc.SelectSingleNode("ERRMSG")

            If objNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(xmlDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    ' For create, authorise or edit with business-rule exceptions, resource P038
                    ' is appended to the message and the user gets a yes/no prompt with focus on
                    ' yes and "no" as the default event.
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, "BRExceptions") = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"

                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    ' "CN" asks yes/no only when the page has child blocks, passing the P039 text
                    ' as the extra child message.
                    Case "CN"
                        If blnHasChildPage = True Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If

                End Select
            End If
            ' An edit with an empty MSGVALUE shows no box and reloads data through FnRetriveFromDs
            ' instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' JavaScriptStringEncode escapes quotes and line breaks so the XML fits inside the
                ' single-quoted script argument.
                StrErrMsg = "<SCRIPT language='javascript'>FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + StrBtnType + "', 'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "','" + StrChildMsg + "');"

                ' After a toolbar action with Process messages, the client runs FnAfterTBaction
                ' with the screen type: ViewState's ScrType if set, else "Y" with child pages,
                ' else "N". An empty ScrType counts as Nothing in this comparison.
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, "Process") = True Then
                    If Not Me.ViewState("ScrType") = Nothing Then
                        StrTypeDtls = Me.ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        StrTypeDtls = "Y"
                    Else
                        StrTypeDtls = "N"
                    End If
                    HdnScrType.Value = Trim(StrTypeDtls)
                    StrErrMsg += "FnAfterTBaction('" + Trim(StrTypeDtls) + "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, "Validations") = True Then
                    ToolTxt.Value = Me.ViewState("PreTBAction")

                    If Not Me.ViewState("ScrType") = Nothing Then
                        StrTypeDtls = Me.ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        StrTypeDtls = "Y"
                    Else
                        StrTypeDtls = "N"
                    End If
                    HdnScrType.Value = Trim(StrTypeDtls)
                    StrErrMsg += "objTB.Build('" + Trim(StrTypeDtls) + "');objTB.fnChangeTBBtn('" + Trim(StrTypeDtls) + "');"
                End If

                StrErrMsg += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrErrMsg)
                ' Kept in ViewState so the message text, including any appended P038 text, is
                ' still available on the next postback.
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg

            End If

        Catch

            Throw
        End Try
    End Function
#End Region

#Region "FnSetTagValue - Set Tag Value in Err Msg Structure"
    ''' <summary>
    ''' Replaces the first TagName element's content with MSGVALUE's current content followed by
    ''' value, and returns the whole document as a string. If MSGVALUE is "Limit exceeded." the
    ''' result is "Limit exceeded." plus value. InnerXml parses value as markup, so it must be
    ''' well-formed.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xmlDoc As XmlDocument
            Dim rootElmt As XmlElement
            xmlDoc = New XmlDocument
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(XMLStr)
            rootElmt = xmlDoc.GetElementsByTagName(TagName).Item(0)
            rootElmt.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return xmlDoc.InnerXml
        Catch

            Throw
        End Try
    End Function
#End Region

#Region "FnGetTagValue - Gets the Tag Value From the Err Msg Structure"
    ''' <summary>
    ''' GetElementsByTagName searches the whole document, so the first matching element at any depth
    ''' supplies the inner XML; "" when none exists.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim xmlDoc As XmlDocument
            Dim rootElmt As XmlElement
            Dim xeList As XmlNodeList
            xmlDoc = New XmlDocument
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(Str)
            xeList = xmlDoc.GetElementsByTagName(TagName)
            If xeList.Count > 0 Then
                rootElmt = xeList(0)
                FnGetTagValue = rootElmt.InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch

            Throw
        End Try
    End Function
#End Region

#Region "FnRetPageHdnVal - Return the Value from the Page Query String"
    ''' <summary>
    ''' Position is 1-based: for "M1|S2|P3|R4", position 2 gives "S2" and position 5 gives "",
    ''' because only four parts exist. An empty Value splits into one empty part, so position 1
    ''' returns "".
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try

            Dim StrPass() As String
            ReDim StrPass(4)
            ' Split replaces the array allocated by ReDim, so its size comes only from the number
            ' of separators.
            StrPass = Split(Value, "|")
            If StrPass.Length < ForMenuOrScreenOrPathOrRights Then Return "" Else Return StrPass(ForMenuOrScreenOrPathOrRights - 1)
        Catch

            Throw
        End Try
    End Function

#End Region

#Region "FnGetUnAuthorizedId - Get Screen Id IF unauthrized record exist for this Screen"

    ''' <summary>
    ''' Passes the session's UNQID with the screen id and key fields to FnGetUnAuthorizedId and
    ''' returns its array unchanged.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim strArrUnqIDs(2) As String
            Dim strUserId As String
            strUserId = Session("UNQID")
            strArrUnqIDs = objUIFunctions.FnGetUnAuthorizedId(strUserId, ScrId, KeyFields)
            Return strArrUnqIDs
        Catch
            Throw
        End Try
    End Function

#End Region

#End Region


End Class
