' Handles this page's toolbar retrieval actions (draft, history, unauthorised), the Get-It jump to
' another screen, name-based reads and writes of the entity column array, and building client-side
' message boxes from an ERRMSG XML string. Screen context travels in the hidden field
' HdnPageQryStrVal as pipe-delimited segments (menu id, screen id, menu path, access rights),
' which FnRetPageHdnVal picks out by 1-based position. The "evOprtnTag" entry in ColnEntVar
' decides whether a toolbar action runs in place or redirects to the add page. FnShowMsgPage reads
' StrRtnErrMsg, chooses button settings and registers a startup script calling FnDispMsg.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Objects
Imports TTUFIA
Imports System.Xml
Partial Public Class UL_LON_SecTDS
    Inherits System.Web.UI.Page

    '///----IT-IS-USED-IN-LOAD-AND-UNLOAD---------------------------------///

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        ' The branch is chosen by the trimmed ToolTxt hidden value, not by the Action argument. G,
        ' H and U follow the same pattern and differ only in the audit label and the Proc routine
        ' called.
        Try
            ' Each value is one segment of the pipe-delimited hidden field; a segment that is not
            ' present comes back as "".
            Dim StrMnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim StrScreenID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim StrMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim StrAcrr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Select Case ToolTxt.Value.Trim
                Case "G"
                    ' The audit row is written only when blnFrmShowMsg is False, so a call from
                    ' the message path adds no second entry.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    ' In view mode ("V") the action is not run here. The session gets a "<screen
                    ' id>CALLED" marker, the tag is switched and state is saved to storage and
                    ' session, and the browser is sent to StrAddPageName with the same context.
                    ' Child pages also get CHILD=YES.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add replaces any value already stored under the same key, so a
                        ' repeated click just overwrites the marker.
                        Session.Add(StrScreenID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Passing False to Redirect does not end the request, so execution
                            ' returns here and leaves the Select normally.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrr & "&MID=" & StrMnuId & "&SCR=" & StrScreenID & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrr & "&MID=" & StrMnuId & "&SCR=" & StrScreenID & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag is set before the draft fetch, and storage and session are
                        ' refreshed after it, so the saved state reflects the fetched data under
                        ' the "G" tag.
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "H"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    ' Same view-mode redirect rule as the draft branch, with "H" as the marker and
                    ' tag.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrr & "&MID=" & StrMnuId & "&SCR=" & StrScreenID & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrr & "&MID=" & StrMnuId & "&SCR=" & StrScreenID & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    ' Same view-mode redirect rule, with "U" as the marker and tag.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrr & "&MID=" & StrMnuId & "&SCR=" & StrScreenID & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrr & "&MID=" & StrMnuId & "&SCR=" & StrScreenID & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U")
                        ProcGetUnauthorised()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
            End Select

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Looks up the code typed in txtGetIt for the current screen, user and job role. On a match it
    ''' sends the user to the target page, either by redirect or by a new-window script.
    ''' </summary>
    Private Function FnGetIt()
        Try
            ' The code is uppercased before lookup, so "ab12" and "AB12" resolve alike.
            Dim StrHashVal As String = Request.Form("txtGetIt").ToUpper
            Dim ReqObj As New Collection
            ReqObj = objUIFunctions.FnGetItCommon(StrHashVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))
            ' A Nothing result means no match. Focus goes back to the input box and nothing else
            ' changes.
            If IsNothing(ReqObj) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            Dim strPrevPgQryStr As String
            ' -1 is the integer value of VB True.
            If ReqObj("HasValues") = -1 Then
                ' The current context is saved and the hidden field is temporarily rebuilt in the
                ' same four-segment order that FnRetPageHdnVal reads. The saved value is put back
                ' once the navigation has been issued.
                strPrevPgQryStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ReqObj("MnuId") + "|"
                HdnPageQryStrVal.Value += ReqObj("ScreenId") + "|"
                HdnPageQryStrVal.Value += ReqObj("MenuPath") + "|"
                HdnPageQryStrVal.Value += ReqObj("AccessRights")
                ' The target screen's "CALLED" entry becomes ScrAcronym, ScrType, Mode and
                ' KeyFields joined by StrSeperator, so the target page can rebuild its state from
                ' one string.
                Session.Item(ReqObj("ScreenId") & "CALLED") = ReqObj("ScrAcronym") + StrSeperator
                Session.Item(ReqObj("ScreenId") & "CALLED") += ReqObj("ScrType") + StrSeperator

                Session.Item(ReqObj("ScreenId") & "CALLED") += ReqObj("Mode") + StrSeperator
                Session.Item(ReqObj("ScreenId") & "CALLED") += ReqObj("KeyFields")

                Session.Item(ReqObj("ScreenId") & "PrntTlBarAXN") = ReqObj("Mode")

                ' When SplitLength is over 1, screen types "EV" and "N" open in a new window
                ' through the PageType script, and other types redirect. EV also records evScrType
                ' in session.
                If ReqObj("SplitLength") > 1 Then
                    Dim BEvStyp = UCase(ReqObj("ScrType"))
                    If BEvStyp = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", ReqObj("PageType"))
                    ElseIf BEvStyp = "N" Then
                        RegisterStartupScript("OpenNewWindow", ReqObj("PageType"))
                    Else
                        Response.Redirect(ReqObj("PageType"), False)
                    End If
                Else
                    Response.Redirect(ReqObj("PageType"), False)
                End If
                ' Reached after both redirect and script registration, because Redirect(...,
                ' False) does not stop the request.
                HdnPageQryStrVal.Value = strPrevPgQryStr

            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Collection items cannot be replaced in place, so INNERTEXT is removed and re-added under the
    ''' same key. Every entry whose NAME matches is updated, not just the first. With Append, "AB"
    ''' plus "C" gives "ABC"; without it the value becomes "C".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim IntIdx As Integer
            For IntIdx = 0 To UBound(ColnEntVar)
                If ColnEntVar(IntIdx).Item("NAME") = ItemName Then
                    Dim ColInnerTextBfr = ColnEntVar(IntIdx).Item("INNERTEXT")
                    ColnEntVar(IntIdx).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(IntIdx).Add(ColInnerTextBfr + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(IntIdx).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns "" when the array is
    ''' Nothing or no name matches.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            Dim NAryi As Integer
            If Not IsNothing(ColnEntVar) Then
                For NAryi = 0 To UBound(ColnEntVar)
                    If ColnEntVar(NAryi).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(NAryi).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Reports whether the root ERRMSG element has at least one direct child named MsgType. Callers
    ''' uppercase both the XML and the name so the element names compare in one case.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim ChkNodesCnt As Integer
        Try
            Dim XDoc As New XmlDocument()
            ' With no resolver, external resources referenced by the XML are not loaded.
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            Dim ErrMsgNode = XDoc.SelectSingleNode("ERRMSG")
            ChkNodesCnt = ErrMsgNode.SelectNodes(MsgType).Count
            If ChkNodesCnt > 0 Then
                Return True
            End If
            Return False
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the BTNTYPE, DEFFOCUS and DEFEVENT texts under ERRMSG/MSGBOXSET into the three ByRef
    ''' strings.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim ErrMsgNode = XDoc.SelectSingleNode("ERRMSG")
            Dim MsgBoxNode = ErrMsgNode.Item("MSGBOXSET")
            StrBtnType = MsgBoxNode.Item("BTNTYPE").InnerText
            StrDefFocus = MsgBoxNode.Item("DEFFOCUS").InnerText
            StrDefEvent = MsgBoxNode.Item("DEFEVENT").InnerText
            MsgBoxNode = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns StrRtnErrMsg into a client message box. Settings come from an explicit MSGBOXSET node
    ''' if present, otherwise from defaults keyed on the action code. The script may also chain a
    ''' toolbar follow-up step.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim MsgStr As String
            Dim XDoc As New XmlDocument()
            Dim StDefEvent, StBtnType, StMesg, StDefFocus As String
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            Dim ErrMsgNode As XmlNode
            ErrMsgNode = XDoc.SelectSingleNode("ERRMSG")
            Dim GetRootNode = ErrMsgNode.SelectNodes("MSGBOXSET")
            ' An explicit MSGBOXSET in the message overrides every action-based default below.
            If GetRootNode.Count > 0 Then
                ' DEFFOCUS is written into StDefFocus and DEFEVENT into StDefEvent, in that order of
                ' ByRef arguments.
                FnMsgBoxSettings(XDoc, StBtnType, StDefFocus, StDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StBtnType = "ok"
                        StDefFocus = "ok"
                        StDefEvent = "ok"
                    ' For add/change/edit actions with business-rule exceptions, resource text
                    ' P038 is appended to MSGVALUE. The box becomes yes/no with focus on "yes" and
                    ' default event "no".
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StBtnType = "yesno"
                            StDefFocus = "yes"
                            StDefEvent = "no"
                        Else
                            StBtnType = "ok"
                            StDefFocus = "ok"
                            StDefEvent = "ok"
                        End If
                    ' CN asks a yes/no question only when the page has child pages, using resource
                    ' P039 as the extra text.
                    Case "CN"
                        If blnHasChildPage Then
                            StMesg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StBtnType = "yesno"
                            StDefFocus = "yes"
                            StDefEvent = "yes"
                        Else
                            StBtnType = "ok"
                            StDefFocus = "ok"
                            StDefEvent = "ok"
                        End If
                End Select
            End If
            ' An edit with an empty MSGVALUE shows no box and reloads data through FnRetriveFromDs
            ' instead. "And" does not short-circuit, so the tag lookup runs for every action.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            End If
            ' Each value is JavaScript-string-encoded for the single-quoted literals. Settings
            ' left unassigned by an unlisted action encode as empty strings.
            MsgStr = "<SCRIPT language='javascript'>FnDispMsg('" + System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + System.Web.HttpUtility.JavaScriptStringEncode(StBtnType) + "', 'Alert',true,'" + System.Web.HttpUtility.JavaScriptStringEncode(StDefFocus) + "','" + System.Web.HttpUtility.JavaScriptStringEncode(StDefEvent) + "','" + System.Web.HttpUtility.JavaScriptStringEncode(StMesg) + "');"
            Dim ScrpType As String
            ' A Process message after a toolbar action chains FnAfterTBaction. A Validations
            ' message instead restores the previous toolbar action and rebuilds the toolbar. In
            ' both cases the screen type comes from ViewState, or is "Y"/"N" from blnHasChildPage.
            If AfterTbAction And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) Then
                If ViewState("ScrType") <> Nothing Then
                    ScrpType = ViewState("ScrType")
                Else
                    If blnHasChildPage Then ScrpType = "Y" Else ScrpType = "N"
                End If
                HdnScrType.Value = Trim(ScrpType)
                MsgStr += "FnAfterTBaction('" & Trim(ScrpType) & "');"
            ElseIf FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) Then
                ToolTxt.Value = ViewState("PreTBAction")
                If ViewState("ScrType") <> Nothing Then
                    ScrpType = ViewState("ScrType")
                Else
                    If blnHasChildPage Then ScrpType = "Y" Else ScrpType = "N"
                End If
                HdnScrType.Value = Trim(ScrpType)
                MsgStr += "objTB.Build('" & Trim(ScrpType) & "');objTB.fnChangeTBBtn('" & Trim(ScrpType) & "');"
            End If
            MsgStr = MsgStr + "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", MsgStr)
            ' Keeps the final message text in ViewState for the next postback.
            ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces the first TagName element's content with the current MSGVALUE text followed by
    ''' value, then returns the whole document. The only caller passes "MSGVALUE", so the text is
    ''' appended. Assigning InnerXml parses value as markup.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XmlDom As New XmlDocument()
            XmlDom.XmlResolver = Nothing
            XmlDom.LoadXml(XMLStr)
            Dim XEle As XmlElement = XmlDom.GetElementsByTagName(TagName).Item(0)
            XEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XmlDom.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the inner markup of the first TagName element anywhere in the document, or "" when
    ''' there is none.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim TagList As XmlNodeList
        Try
            Dim XmlDom As New XmlDocument()
            XmlDom.XmlResolver = Nothing
            XmlDom.LoadXml(Str)
            TagList = XmlDom.GetElementsByTagName(TagName)
            If TagList.Count > 0 Then
                Return TagList.Item(0).InnerXml
            End If
            Return ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' ForMenuOrScreenOrPathOrRights is a 1-based position. "M1|S2|P3|R4" with 2 gives "S2"; with
    ''' 5, the four segments are too few and "" is returned.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim Str(4) As String
            ' Split replaces the four-slot array declared above with one sized to the actual
            ' segment count.
            Str = Split(Value, "|")
            If Str.Length >= ForMenuOrScreenOrPathOrRights Then
                Return Str(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session UNQID with the screen id and key fields to the shared lookup and returns
    ''' its result unchanged.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim UnqId As String = Session("UNQID")
            Return objUIFunctions.FnGetUnAuthorizedId(UnqId, ScrId, KeyFields)
        Catch
            Throw
        End Try
    End Function



End Class
