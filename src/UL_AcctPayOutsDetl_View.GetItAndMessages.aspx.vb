Imports System.Web
Imports System.Web.UI
Imports System.xml
Imports TTRegistry
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTAuditTrail
Partial Public Class UL_AcctPayOutsDetl_View
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' The case is chosen from the trimmed ToolTxt hidden value, not from the Action argument; only
    ''' blnFrmShowMsg is read from the arguments. Only GetDraft, History and GetUnauthorised are
    ''' handled, and any other toolbar value does nothing. As on the Add page, in view mode the
    ''' action is recorded under SCR &amp; "CALLED", the tag is switched, state is saved and the add
    ''' page is reopened; otherwise the matching Proc routine runs here.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            ' Positions 1 to 4 of the pipe-separated hidden value give MID, SCR, MPT and ACR, and
            ' the redirect query is rebuilt from them.
            Dim StrMnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim StrMnuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim StrAccRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Select Case ToolTxt.Value.Trim()
                Case "G"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' A child page keeps CHILD=YES on the query so the reopened page stays in
                        ' child mode.
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Unlike the Add page, the saves here sit inside the in-place branch,
                        ' because nothing follows End Select. Each branch therefore stores the
                        ' state itself, after the tag has changed.
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "H"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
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
    ''' Resolves the text typed into the GetIt box into a target screen and opens it. It also leaves
    ''' that screen's mode and key fields in session for the target page to read.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrTxtGetIt As String = Request.Form("txtGetIt").ToUpper()
            Dim vCollection As New Collection
            ' FnGetItCommon receives the upper-cased entry, the current screen id and the user's
            ' id and job role. A result of Nothing means nothing was opened, so focus goes back to
            ' the box.
            vCollection = objUIFunctions.FnGetItCommon(StrTxtGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session.Item("evUsrId"), Session.Item("evJobRole"))
            If IsNothing(vCollection) Then
                SetFocus("txtGetIt")
            Else
                Session.Item("BtnTriggered") = "btnGetIt"
                ' The navigation below runs only when HasValues equals -1; any other value leaves
                ' the page unchanged apart from BtnTriggered.
                If vCollection("HasValues") = -1 Then
                    Dim StrSearch As String
                    ' The hidden value is overwritten with the target's
                    ' MnuId|ScreenId|MenuPath|AccessRights. This is the same four-position layout
                    ' FnRetPageHdnVal reads, and the original is put back at the end of this
                    ' block.
                    StrSearch = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = vCollection("MnuId") + "|"
                    HdnPageQryStrVal.Value += vCollection("ScreenId") + "|"
                    HdnPageQryStrVal.Value += vCollection("MenuPath") + "|"
                    HdnPageQryStrVal.Value += vCollection("AccessRights")
                    ' The target's CALLED entry holds acronym, screen type, mode and key fields,
                    ' joined by StrSeperator in that order. Readers of this key depend on that
                    ' order.
                    Session.Item(vCollection("ScreenId") & "CALLED") = vCollection("ScrAcronym") + StrSeperator
                    Session.Item(vCollection("ScreenId") & "CALLED") += vCollection("ScrType") + StrSeperator
                    Session.Item(vCollection("ScreenId") & "CALLED") += vCollection("Mode") + StrSeperator
                    Session.Item(vCollection("ScreenId") & "CALLED") += vCollection("KeyFields")
                    Session.Item(vCollection("ScreenId") & "PrntTlBarAXN") = vCollection("Mode")
                    ' With SplitLength above 1, "EV" and "N" screen types open PageType in a new
                    ' window through a startup script; "EV" also sets evScrType. Every other type,
                    ' and any SplitLength of 1 or less, redirects in the same window.
                    If vCollection("SplitLength") > 1 Then
                        If UCase(vCollection("ScrType")) = "EV" Then
                            Session.Item("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", vCollection("PageType"))
                        ElseIf UCase(vCollection("ScrType")) = "N" Then
                            RegisterStartupScript("OpenNewWindow", vCollection("PageType"))
                        Else
                            Response.Redirect(vCollection("PageType"), False)
                        End If
                    Else
                        Response.Redirect(vCollection("PageType"), False)
                    End If
                    ' Restores the page's own query values so later reads on this request see the
                    ' original screen, not the target.
                    HdnPageQryStrVal.Value = StrSearch
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sets INNERTEXT on every entry of ColnEntVar whose NAME matches; the loop does not stop at
    ''' the first match. A Collection item can't be replaced in place, so the old value is removed
    ''' and re-added under the same key. With Append, the new text goes after the old. For example,
    ''' "M" with "F" appended gives "MF", and the Add page's Right(...,1) then reads "F".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i As Integer
            For i = 0 To UBound(ColnEntVar)
                If ColnEntVar(i)("NAME") = ItemName Then
                    Dim C As Object = ColnEntVar(i)("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(i).Add(C + ItemValue, "INNERTEXT")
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
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns an empty string when
    ''' ColnEntVar is Nothing or no entry matches, so a missing tag never equals "V".
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Dim i As Integer
        Try
            Dim StrRetItemValue As String = ""
            If Not IsNothing(ColnEntVar) Then
                For i = 0 To UBound(ColnEntVar)
                    If ColnEntVar(i)("NAME") = ItemName Then
                        StrRetItemValue = ColnEntVar(i)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return StrRetItemValue
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reports whether the ERRMSG root has at least one direct child named MsgType. When there is
    ''' none, the function ends without Return and so yields False. Callers upper-case both the XML
    ''' and the type, which makes the match case-insensitive.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XMLDoc As New System.Xml.XmlDocument
            Dim Root As XmlNode
            Dim IntCount As Integer
            ' With no resolver, the parser does not fetch external DTDs or entities while loading
            ' the message.
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(StrXML)
            Root = XMLDoc.SelectSingleNode("ERRMSG")
            IntCount = Root.SelectNodes(MsgType).Count
            If IntCount > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies the BTNTYPE, DEFFOCUS and DEFEVENT texts from ERRMSG/MSGBOXSET into the three ByRef
    ''' arguments. This lets an explicit setting in the message override the defaults chosen per
    ''' action in FnShowMsgPage.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim RootEle As System.Xml.XmlNode = XDoc.SelectSingleNode("ERRMSG")
            Dim MsgBoxSetEle As System.Xml.XmlElement = RootEle.Item("MSGBOXSET")
            StrBtnType = MsgBoxSetEle.Item("BTNTYPE").InnerText
            StrDefFocus = MsgBoxSetEle.Item("DEFFOCUS").InnerText
            StrDefEvent = MsgBoxSetEle.Item("DEFEVENT").InnerText
            MsgBoxSetEle = Nothing
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Turns the XML message in StrRtnErrMsg into a client FnDispMsg call. Button type, default
    ''' focus and default event come from MSGBOXSET when present, otherwise from Action.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XDoc As System.Xml.XmlDocument
            Dim RootEle As System.Xml.XmlNode
            Dim StrRetScript As String
            XDoc = New System.Xml.XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            RootEle = XDoc.SelectSingleNode("ERRMSG")
            Dim StrBtnType As String
            Dim StrDefFocus As String
            Dim StrDefEvent As String
            If (RootEle.SelectNodes("MSGBOXSET").Count > 0) Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' Plain actions show a single OK button.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P" 'F-Format Check Validations
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E" 'Check Server Validations
                        Dim BlnIsBRExceptionsExists As Boolean
                        ' For Confirm, Approval and Execute, a BRExceptions entry adds the text of
                        ' resource P038 after the existing MSGVALUE. The dialog then becomes
                        ' yes/no with focus on yes and no as the default event.
                        BlnIsBRExceptionsExists = FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions"))
                        If BlnIsBRExceptionsExists = True Then 'FN3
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
                        ' On a page with a child page, the P039 resource text is passed as the
                        ' dialog's script argument with yes as both focus and default event.
                        If blnHasChildPage Then
                            StrRetScript = objTdll.FNReadResource("P039", strlang, "MSG")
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
            ' An Execute that came back with an empty MSGVALUE shows no dialog; the page reloads
            ' its data through FnRetriveFromDs instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then    'After BR Call the data for process is in PrcsExcepDs. so we no need to reRun/Rebind the grids in page
                FnRetriveFromDs()
            Else
                Dim StrScrptMsg As String
                StrScrptMsg = "<SCRIPT language='javascript'>" & "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrRetScript) & "');"
                ' After a toolbar action, a Process message hands control to FnAfterTBaction. When
                ' both tests could match, it is checked before Validations.
                If AfterTbAction = True And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) = True Then
                    Dim StrGetScrType As String
                    ' The screen type comes from ViewState when stored; otherwise it is "Y" when
                    ' the page has a child page and "N" when it does not.
                    If ViewState("ScrType") <> Nothing Then
                        StrGetScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrGetScrType = "Y"
                        Else
                            StrGetScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrGetScrType)
                    StrScrptMsg = StrScrptMsg & "FnAfterTBaction('" & Trim(StrGetScrType) & "');"
                ElseIf FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) = True Then
                    Dim StrGetScrType As String
                    ' On a validation failure the toolbar value is reset to the action captured
                    ' before the attempt. The toolbar is then rebuilt for that screen type.
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrGetScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrGetScrType = "Y"
                        Else
                            StrGetScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrGetScrType)
                    StrScrptMsg = StrScrptMsg & "objTB.Build('" & Trim(StrGetScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrGetScrType) & "');"
                End If
                StrScrptMsg = StrScrptMsg & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScrptMsg)
                ' The message is kept in ViewState so it is still available on the next postback.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Finds the first element named TagName and sets its content to the current MSGVALUE content
    ''' followed by value. The result is the whole document re-serialised. The only call here passes
    ''' "MSGVALUE", so it appends value to the message text.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xd As New System.Xml.XmlDocument
            xd.XmlResolver = Nothing
            xd.LoadXml(XMLStr)
            Dim xEle As System.Xml.XmlElement = xd.GetElementsByTagName(TagName).Item(0)
            xEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return xd.InnerXml
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the inner XML of the first element with that name anywhere in the document, or an
    ''' empty string when there is none.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim xd As New System.Xml.XmlDocument
            xd.XmlResolver = Nothing
            xd.LoadXml(Str)
            Dim xModeList As System.Xml.XmlNodeList = xd.GetElementsByTagName(TagName)
            If xModeList.Count > 0 Then
                Return xModeList(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits the hidden value on "|" and returns the field at the 1-based position. For example,
    ''' "M1|S2|P3|R4" with position 2 gives "S2". A value with fewer fields than the position
    ''' returns an empty string.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim strval(4) As String
            strval = Split(Value, "|")
            If strval.Length >= (ForMenuOrScreenOrPathOrRights) Then
                Return strval(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Passes the session's UNQID with the screen id and key fields to objUIFunctions and returns
    ''' its result unchanged.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim strUnAutorizedId(2) As String
            Dim StrUnqId As String
            StrUnqId = Session.Item("UNQID")
            strUnAutorizedId = objUIFunctions.FnGetUnAuthorizedId(StrUnqId, ScrId, KeyFields)
            Return strUnAutorizedId
        Catch
            Throw
        End Try
    End Function
End Class
