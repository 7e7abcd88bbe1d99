Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Web.HttpServerUtility
Imports System.Web
Imports WELNONOFRW
Imports DAL_LOANS
Imports OM_LOANS


Partial Public Class UL_SecuredLoan_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Handles the G, H and U toolbar actions, chosen by the trimmed ToolTxt value; any other value
    ''' does nothing. Each branch follows the same pattern: it writes an audit row unless
    ''' blnFrmShowMsg is True, then either redirects or runs the matching Proc routine on this page,
    ''' depending on the current evOprtnTag.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try

            ' HdnPageQryStrVal holds pipe-separated values, which FnGetIt writes in the order menu
            ' id, screen id, menu path and access rights. These four reads pull them back out to
            ' rebuild the redirect's query string.
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim StrScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim StrMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim strAccessRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            If ToolTxt.Value.Trim = "G" Then

                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                ' In mode V the action is not run here. The chosen letter is recorded in Session
                ' under the screen id plus CALLED, the tag is switched, and the browser is sent to
                ' StrAddPageName with the four values plus StrScrType.
                If FnRtnColValue("evOprtnTag") = "V" Then

                    Session.Add(StrScreenId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' The tag is changed before these two calls, so they run with the new letter
                    ' already in ColnEntVar rather than V.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        ' Passing False to Redirect does not end the response, so the rest of the
                        ' page lifecycle still runs after this call. CHILD=YES is added only for
                        ' child pages.
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' Outside mode V the tag is set first, then ProcGetDraftAction runs, and only
                    ' after it finishes do the two saving calls run.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If

            ElseIf ToolTxt.Value.Trim = "H" Then

                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If

            ElseIf ToolTxt.Value.Trim = "U" Then

                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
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

    ''' <summary>
    ''' Resolves the posted txtGetIt text, upper-cased, through FnGetItCommon against the current
    ''' screen, user and job role. The result is a Collection describing the target screen. Nothing
    ''' means there is no target, and focus returns to the box.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrScreenContent As String

            StrScreenContent = Request.Form.Item("txtGetIt").ToUpper

            Dim htRow As New Collection
            htRow = objUIFunctions.FnGetItCommon(StrScreenContent, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(htRow) Then
                SetFocus("txtGetIt")
            Else
                Session("BtnTriggered") = "btnGetIt"
                ' -1 is the numeric value of True in VB. Only then is the jump prepared; otherwise
                ' nothing more happens.
                If htRow.Item("HasValues") = -1 Then
                    Dim strPrevPgQryStr As String
                    strPrevPgQryStr = HdnPageQryStrVal.Value
                    ' The hidden value is overwritten with the target's four fields in the
                    ' menu|screen|path|rights order that FnRetPageHdnVal reads. It is put back to
                    ' strPrevPgQryStr once the redirect or script is set up.
                    HdnPageQryStrVal.Value = htRow.Item("MnuId") + "|"
                    HdnPageQryStrVal.Value += htRow.Item("ScreenId") + "|"
                    HdnPageQryStrVal.Value += htRow.Item("MenuPath") + "|"
                    HdnPageQryStrVal.Value += htRow.Item("AccessRights")
                    ' The target screen's CALLED entry holds acronym, screen type, mode and key
                    ' fields joined by StrSeperator, and PrntTlBarAXN holds the mode alone.
                    Session.Item(htRow.Item("ScreenId") & "CALLED") = htRow.Item("ScrAcronym") + StrSeperator
                    Session.Item(htRow.Item("ScreenId") & "CALLED") += htRow.Item("ScrType") + StrSeperator
                    Session.Item(htRow.Item("ScreenId") & "CALLED") += htRow.Item("Mode") + StrSeperator
                    Session.Item(htRow.Item("ScreenId") & "CALLED") += htRow.Item("KeyFields")
                    Session.Item(htRow.Item("ScreenId") & "PrntTlBarAXN") = htRow.Item("Mode")
                    ' With SplitLength above 1, screen types EV and N open PageType through a
                    ' startup script registered under OpenNewWindow, and EV also sets evScrType.
                    ' Every other type, and any SplitLength of 1 or less, redirects. Because
                    ' Redirect gets False, the restore below still runs.
                    If htRow.Item("SplitLength") > 1 Then
                        Select Case UCase(htRow.Item("ScrType"))
                            Case "EV"
                                Session.Item("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", htRow.Item("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", htRow.Item("PageType"))
                            Case Else
                                Response.Redirect(htRow.Item("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(htRow.Item("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = strPrevPgQryStr
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets INNERTEXT on every ColnEntVar entry whose NAME equals ItemName, since the loop has no
    ''' exit after the first match. When nothing matches, nothing changes. ColnEntVar must be set,
    ''' because UBound raises on Nothing.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim InnerTextValue As Object
            Dim iCount As Integer

            For iCount = 0 To UBound(ColnEntVar)
                If ColnEntVar(iCount).Item("NAME") = ItemName Then
                    InnerTextValue = ColnEntVar(iCount).Item("INNERTEXT")
                    ' A VB Collection cannot replace a value in place, so the INNERTEXT key is
                    ' removed and added again. With Append, "AB" plus "C" gives "ABC".
                    ColnEntVar(iCount).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(iCount).Add(InnerTextValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(iCount).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first matching entry, or "" when nothing matches or ColnEntVar
    ''' is Nothing. For example, after FnChangeColValues("evOprtnTag", "G") it returns "G".
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim iCount As Integer
            Dim ICollectionCount As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                ICollectionCount = UBound(ColnEntVar)
                For iCount = 0 To ICollectionCount
                    If ColnEntVar(iCount).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(iCount).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the root ERRMSG element has at least one direct child named MsgType;
    ''' otherwise it falls through to the Boolean default of False. Element names are
    ''' case-sensitive, which is why callers upper-case both the XML and the name. Without a root
    ''' ERRMSG, node is Nothing and SelectNodes throws.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim doc As New XmlDocument
            ' With no resolver, the loader does not fetch external DTDs or entities referenced in
            ' the message text.
            doc.XmlResolver = Nothing
            doc.LoadXml(StrXML)
            Dim node As XmlNode = doc.SelectSingleNode("ERRMSG")
            Dim xmlElements As XmlNodeList = node.SelectNodes(MsgType)
            Dim rowCount As Integer
            rowCount = xmlElements.Count
            If rowCount > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the BTNTYPE, DEFFOCUS and DEFEVENT texts of ERRMSG/MSGBOXSET into the three ByRef
    ''' arguments. Each of those children must exist, or InnerText on Nothing throws.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim Node As XmlNode
            Dim XtModData As XmlElement
            Node = XDoc.SelectSingleNode("ERRMSG")
            XtModData = Node.Item("MSGBOXSET")
            StrBtnType = XtModData.Item("BTNTYPE").InnerText
            StrDefFocus = XtModData.Item("DEFFOCUS").InnerText
            StrDefEvent = XtModData.Item("DEFEVENT").InnerText
            XtModData = Nothing
            Node = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Shows StrRtnErrMsg through the client FnDispMsg script, except that an E action with an
    ''' empty MSGVALUE reloads the form from dsFlds instead. Button settings come from a MSGBOXSET
    ''' element when present, otherwise from the action code.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)

        Try
            Dim ScriptContent As String
            Dim StrDefEvent As String
            Dim StrDefFocus As String
            Dim StrBtnType As String
            Dim StrMessage As String
            Dim Node As XmlNode

            Dim doc As New XmlDocument
            doc.XmlResolver = Nothing
            doc.LoadXml(StrRtnErrMsg)
            Node = doc.SelectSingleNode("ERRMSG")

            If Node.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(doc, StrBtnType, StrDefFocus, StrDefEvent)
            Else

                ' An action code outside these lists leaves the three settings Nothing, which
                ' become empty text in the script. StrMessage is set only in the CN case.
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' When the message holds a BRExceptions element, the P038 resource text is
                        ' appended to MSGVALUE and a yes/no box is used, with focus on yes and no
                        ' as the default event.
                        If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions")) = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If

                    Case "CN"
                        If blnHasChildPage = True Then
                            StrMessage = objTdll.FNReadResource("P039", strlang, "MSG")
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

            ' FnGetTagValue also returns "" when no MSGVALUE element exists, so such a message
            ' takes the reload path too.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else

                ' The message XML is placed unchanged inside a single-quoted JavaScript string.
                ScriptContent = "<SCRIPT language='javascript'>" & "FnDispMsg('" & StrRtnErrMsg & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & StrMessage & "');"
                ' Process messages after a toolbar action take precedence, and the Validations
                ' test is reached only when this one fails. The screen type comes from ViewState,
                ' or else Y for a page with child pages and N otherwise. A ViewState value of ""
                ' equals Nothing in this comparison, so it also falls back to Y or N.
                If (AfterTbAction = True) And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) Then 'A = F(after).V(before)
                    ' This local StrScrType hides the page-level StrScrType used in
                    ' FnGHUToolBarAction's redirects, so that field is left unchanged here.
                    Dim StrScrType As String
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    ScriptContent = ScriptContent & "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) Then
                    ' On validation messages ToolTxt is set back to the action saved in
                    ' PreTBAction, and the client rebuilds the toolbar for the screen type.
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    Dim StrScrType As String
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    ScriptContent = ScriptContent & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If

                ScriptContent = ScriptContent & "</SCRIPT>"

                RegisterStartupScript("ErrorMsg", ScriptContent)
                ' Keeping the message in ViewState carries it across the postback.
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Sets the InnerXml of the first element named TagName to the current MSGVALUE content
    ''' followed by value, and returns the whole document. For example, MSGVALUE "A" with value "B"
    ''' becomes "AB". The text is parsed as markup, not escaped, and a missing element makes ele
    ''' Nothing so the assignment throws.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim doc As New XmlDocument
            doc.XmlResolver = Nothing
            doc.LoadXml(XMLStr)
            Dim ele As XmlElement = doc.GetElementsByTagName(TagName).Item(0)
            ele.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return doc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the inner XML of the first element named TagName at any depth, or "" when there is
    ''' none.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim doc As New XmlDocument
            doc.XmlResolver = Nothing
            doc.LoadXml(Str)
            Dim Lst As XmlNodeList = doc.GetElementsByTagName(TagName)
            If Lst.Count > 0 Then
                Return Lst(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Treats ForMenuOrScreenOrPathOrRights as a 1-based position in the pipe-separated Value. For
    ''' "M1|S2|P3|R4", position 2 gives "S2", and position 5 gives "" because only four parts exist.
    ''' The Split result replaces the array declared first.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim arrValues(4) As String
            arrValues = Split(Value, "|")
            If arrValues.Length >= ForMenuOrScreenOrPathOrRights Then
                Return arrValues(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session's UNQID, ScrId and KeyFields to objUIFunctions.FnGetUnAuthorizedId and
    ''' returns its result unchanged.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim StrUnqId As String = Session("UNQID")
            Return objUIFunctions.FnGetUnAuthorizedId(StrUnqId, ScrId, KeyFields)
        Catch
            Throw
        End Try
    End Function

End Class
