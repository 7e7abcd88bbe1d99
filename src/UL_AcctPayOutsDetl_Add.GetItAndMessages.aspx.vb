Imports System.Xml
Imports WELNONOFRW.FRW
Imports OM_LOANS.LOANS
Imports DAL_LOANS.LOANS
Imports WELNONO.ControlManager
Imports WELNONO.WELNONO
Imports TTDateWeb
Imports System.Web.UI
Imports System.Web
Partial Public Class UL_AcctPayOutsDetl_Add
    Inherits System.Web.UI.Page

#Region "FORM DESIGNER"

    ''' <summary>
    ''' Runs the Get Draft (G), History (H) and Get Unauthorised (U) toolbar actions, choosing by
    ''' ToolTxt.Value rather than the Action argument. In view mode (operation tag "V") it records
    ''' the letter and redirects to the add page, which replays it. Otherwise it runs the matching
    ''' Proc action here. Page_Load calls it again with blnFrmShowMsg True for that replay, which
    ''' skips a second audit entry.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim ScrId As String, MnuId As String, StrMnuPath As String
            Dim StrAccessRight As String

            ' The four values come from the pipe-joined hidden field, so the redirect below can
            ' carry menu, screen, path and access rights over to the add page.
            MnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAccessRight = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)


            If ToolTxt.Value.Trim = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' Page_Load treats a one-character "CALLED" value as an action to replay, and
                    ' PreRender removes it on first load so it runs once.
                    Session.Add(ScrId & "CALLED", "G")
                    Call FnChangeColValues("evOprtnTag", "G", 0)
                    ' Entity columns and the dataset are saved before redirecting so the next page
                    ' can restore them in Page_Load.
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' With False the current request is not ended, so code after the redirect
                        ' still runs. Child pages add CHILD=YES to keep that mode.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRight & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRight & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' Outside view mode the tag is changed first so the Proc action sees the new
                    ' operation. State is saved after it so the next request gets the result.
                    Call FnChangeColValues("evOprtnTag", "G", 0)
                    Call ProcGetDraftAction()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "H")
                    Call FnChangeColValues("evOprtnTag", "H", 0)
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRight & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRight & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    Call FnChangeColValues("evOprtnTag", "H", 0)
                    Call ProcGetHistoryAction()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "U")
                    Call FnChangeColValues("evOprtnTag", "U", 0)
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRight & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRight & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    Call FnChangeColValues("evOprtnTag", "U", 0)
                    Call ProcGetUnauthorised()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Handles the Get It box. The typed code, uppercased, is resolved by FnGetItCommon for the
    ''' current screen, user and job role. Nothing back means no target, so focus returns to the
    ''' box.
    ''' </summary>
    Private Function FnGetIt()
        Try

            Dim strGetit As String = Request.Form.Item("txtGetIt").ToUpper
            Dim ColGetIt As New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(strGetit, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ColGetIt) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            ' On the next first load, Page_Load sees this marker, removes it and runs
            ' FnGetItAction.
            Session("BtnTriggered") = "btnGetIt"
            If ColGetIt("HasValues") = -1 Then
                ' The hidden field is rebuilt for the target screen as
                ' MnuId|ScreenId|MenuPath|AccessRights, then put back at the end. This lets the
                ' page keep its own values when it renders again, as when the target opens in a
                ' new window.
                Dim StrHvalue As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetIt("AccessRights")
                ' The target's "CALLED" entry joins acronym, screen type, mode and key fields with
                ' StrSeperator. Because it is longer than one character, Page_Load does not replay
                ' it as a single toolbar letter.
                Session(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("ScrType") + StrSeperator
                Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("Mode") + StrSeperator
                Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields")
                ' Page_Load reads this key to rerun the parent toolbar action after BtnParent or
                ' BtnUp.
                Session(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")
                ' With SplitLength above 1, types EV and N register PageType as a startup script
                ' that opens a new window. EV also sets evScrType, which Page_Load moves to
                ' ViewState("ScrType"). Any other type, or a SplitLength of 1 or less, redirects.
                If ColGetIt("SplitLength") > 1 Then
                    Select Case UCase(ColGetIt("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case Else
                            Response.Redirect(ColGetIt("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColGetIt("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrHvalue
            End If
        Catch
            Throw
        End Try
    End Function

#End Region


#Region "///  Functions  /// "
    ''' <summary>
    ''' Sets INNERTEXT on every ColnEntVar entry whose NAME matches, not just the first. A
    ''' Collection item cannot be replaced in place, so it is removed and added again under the same
    ''' key. With Append the old text comes first, e.g. "AB" plus "C" gives "ABC". ColnEntVar must
    ''' be set, because UBound is taken without a check.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i As Integer, j As Int32
            j = UBound(ColnEntVar)
            Dim strTmp
            For i = 0 To j
                If ColnEntVar(i).Item("NAME") = ItemName Then
                    strTmp = ColnEntVar(i).Item("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add(strTmp + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns INNERTEXT of the first entry whose NAME matches. It returns "" when ColnEntVar is
    ''' Nothing or no name matches, so a missing operation tag reads as not being in view mode.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try

            Dim Val As String = ""
            If Not IsNothing(ColnEntVar) Then
                Dim i As Integer, j As Int32
                j = UBound(ColnEntVar)
                For i = 0 To j
                    If ColnEntVar(i).Item("NAME") = ItemName Then
                        Val = ColnEntVar(i).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return Val
        Catch
            Throw
        End Try
    End Function
#End Region


    '--- Check for Error Message
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        ' Stays False unless the ERRMSG root has at least one child named MsgType. Callers
        ' uppercase both the XML and the name, so matching ignores case.
        Dim blnHasChild As Integer
        Dim XESingleNodes As XmlNode
        Try
            Dim XDoc As New XmlDocument
            ' With no resolver, loading does not fetch external DTDs or entities.
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            ' A document without an ERRMSG root gives Nothing here, and the next line throws.
            XESingleNodes = XDoc.SelectSingleNode("ERRMSG")
            blnHasChild = XESingleNodes.SelectNodes(MsgType).Count
            If blnHasChild > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies button type, default focus and default event from ERRMSG/MSGBOXSET into the ByRef
    ''' arguments. Each of the three elements must exist, or reading InnerText throws.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XEInnerXML As XmlElement
            XEInnerXML = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XEInnerXML.Item("BTNTYPE").InnerText
            StrDefFocus = XEInnerXML.Item("DEFFOCUS").InnerText
            StrDefEvent = XEInnerXML.Item("DEFEVENT").InnerText
            XEInnerXML = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns the XML in StrRtnErrMsg into a client message box. Explicit MSGBOXSET settings win;
    ''' otherwise the action code picks the buttons. An action not listed leaves them empty.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim StrDefEvent As String, StrDefFocus As String, StrChildMsg As String, StrBtnType As String
        Try
            Dim XNdSingleListNodes As XmlNode, StrState As String
            Dim StrScript As String
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            XNdSingleListNodes = XDoc.SelectSingleNode("ERRMSG")
            If XNdSingleListNodes.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                    Case "C", "A", "E"  'close
                        ' For close, add and edit, business-rule exceptions get the P038 resource
                        ' text appended to MSGVALUE and a yes/no box whose default event is "no".
                        ' The check runs on the message before that append.
                        If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions")) = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                    Case "CN"
                        ' CN on a page with children asks yes/no, with P039 as the child text and
                        ' "yes" as the default event.
                        If blnHasChildPage Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                End Select
            End If

            '-Call a Javascript Function to show a messagebox with ok Button
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                ' An edit with no message text skips the box and just reloads the fields from the
                ' dataset.
                FnRetriveFromDs()
            Else
                ' JavaScriptStringEncode escapes quotes and line breaks so the message stays
                ' inside its single-quoted argument.
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', " &
               "'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & StrChildMsg & "');"

                ' After a toolbar action, a Process message takes priority over Validations.
                ' Either way the state is ViewState("ScrType") when set, else "Y" for a page with
                ' children and "N" otherwise.
                If AfterTbAction And (FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process"))) Then
                    If ViewState("ScrType") <> Nothing Then
                        StrState = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrState = "Y"
                        Else
                            StrState = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrState)
                    StrScript = StrScript + "FnAfterTBaction('" + Trim(StrState) + "');"
                ElseIf FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) Then
                    ' A validation failure puts the toolbar back to the action saved before it and
                    ' rebuilds the toolbar buttons for that state.
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrState = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrState = "Y"
                        Else
                            StrState = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrState)
                    StrScript = StrScript + "objTB.Build('" + Trim(StrState) + "');objTB.fnChangeTBBtn('" + Trim(StrState) + "');"
                End If
                StrScript += "</SCRIPT>"
                ' Registered under "ErrorMsg", so a second call in the same request adds no second
                ' box.
                RegisterStartupScript("ErrorMsg", StrScript)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces the InnerXml of the first TagName element with the current MSGVALUE followed by
    ''' value, e.g. "Failed." and " Retry?" give "Failed. Retry?". The prefix always comes from
    ''' MSGVALUE, so with that tag it appends. value is parsed as markup and must be well-formed XML
    ''' text, and a missing element makes node Nothing and throws.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim ErrXMLDoc As New XmlDocument
            Dim node As XmlElement
            ErrXMLDoc.XmlResolver = Nothing
            ErrXMLDoc.LoadXml(XMLStr)
            node = ErrXMLDoc.GetElementsByTagName(TagName).Item(0)
            node.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return ErrXMLDoc.InnerXml
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Searches the whole document, not only the root's children. It returns the first match's
    ''' InnerXml, with escapes such as &amp;amp; kept, or "" when there is none.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try

            Dim StrValue As String
            Dim ErrXMLDoc As New XmlDocument
            ErrXMLDoc.XmlResolver = Nothing
            ErrXMLDoc.LoadXml(Str)
            Dim XNL As XmlNodeList = ErrXMLDoc.GetElementsByTagName(TagName)
            If XNL.Count > 0 Then
                StrValue = XNL.Item(0).InnerXml
                Return StrValue
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Takes a 1-based position in the pipe-joined hidden value, e.g. "M1|S2|P|R" with 2 gives "S2"
    ''' and with 5 gives "". The position must be 1 or more, because 0 passes the length check and
    ''' then indexes -1.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Int32) As String
        Try
            Dim ArrHdnVal(4) As String
            ArrHdnVal = Split(Value, "|")
            If ArrHdnVal.Length >= ForMenuOrScreenOrPathOrRights Then
                Return ArrHdnVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends the session's UNQID, which Page_Load sets to the session ID, together with screen and
    ''' key fields. It returns whatever array objUIFunctions.FnGetUnAuthorizedId builds.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim StrRtnArr(2) As String
            Dim StrUNQID As String = Session("UNQID")
            StrRtnArr = objUIFunctions.FnGetUnAuthorizedId(StrUNQID, ScrId, KeyFields)
            Return StrRtnArr
        Catch
            Throw
        End Try
    End Function

End Class
