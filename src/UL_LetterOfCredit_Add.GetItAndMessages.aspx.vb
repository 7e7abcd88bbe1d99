' Supports a letter-of-credit add page with toolbar Get Draft, History and Unauthorised actions,
' Get-It jumps to other screens, and message boxes built from ERRMSG XML. Shared state runs
' through the ColnEntVar entity collection, whose evOprtnTag entry holds the current operation,
' and the pipe-delimited HdnPageQryStrVal field of menu id, screen id, menu path and access
' rights. Session keys made from a screen id plus "CALLED" carry the requested action or Get-It
' parameters to the next page load. FnShowMsgPage reads StrRtnErrMsg, picks the buttons, and
' registers a client script that shows the message and may rebuild the toolbar.
Imports System.Xml
Imports Xml = System.Xml
Imports System.Data.OleDb
Imports System.Data.DataSet
Imports System.Collections.Generic
Imports ClsLetterOfCreditMbr
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW

Partial Public Class UL_LetterOfCredit_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The branch comes from the trimmed ToolTxt value, and only G, H and U do anything. In view
    ''' mode ("V") the action is deferred to a reload of the add page; otherwise the matching
    ''' procedure runs in place.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrAccRts As String
            Dim StrMenuId As String
            Dim StrScreenId As String
            Dim StrMenuPath As String
            ' All four values are read from the same hidden field, so it must still hold the
            ' current screen's menu|screen|path|rights string when this runs.
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAccRts = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Select Case ToolTxt.Value.Trim
                Case "G"
                    'Remember ToolTxt triggers only for Tool Bar Actions i.e. F10, Ctrl 8, Ctrl 9 and Ctrl 0. 
                    'For Post Validations the ToolTxt value will be null or emtpy
                    '1.Check wheather called from ToolBar Action or Routing
                    '2.If Called from ToolBar Action assign based on Action parameter type
                    '3.If Called from Routing check for the Set Session Variable 
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' While viewing, the letter is stored under ScreenId & "CALLED" and the entity
                    ' and dataset state is saved before the redirect, so the reloaded add page can
                    ' pick up the request. Redirect with False lets the current request finish
                    ' instead of being aborted.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag is changed before ProcGetDraftAction runs and state is saved
                        ' afterwards, so the stored copy carries both the new tag and the draft
                        ' data.
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                ' Same pattern as "G", recording "H" and calling ProcGetHistoryAction when not in
                ' view mode.
                Case "H"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                ' Same pattern as "G", recording "U" and calling ProcGetUnauthorised when not in
                ' view mode.
                Case "U"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U")
                        ProcGetUnauthorised()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
            End Select

        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resolves the acronym typed in txtGetIt through FnGetItCommon, using the current screen id,
    ''' user and job role. When the result has values, it opens the target page by redirect or by a
    ''' startup script.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrAcr As String
            Dim dcollScreenParam As Collection
            StrAcr = Request.Form("txtGetIt").ToUpper
            dcollScreenParam = New Collection
            dcollScreenParam = objUIFunctions.FnGetItCommon(StrAcr, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))
            ' No result means the acronym was not resolved, so focus goes back to the text box and
            ' nothing else changes.
            If IsNothing(dcollScreenParam) Then SetFocus("txtGetIt") : Exit Function
            Session("BtnTriggered") = "btnGetIt"
            ' -1 is the integer value of True in Visual Basic, so this tests a true HasValues
            ' flag.
            If dcollScreenParam("HasValues") = -1 Then
                Dim StrHold As String
                ' The hidden field is rewritten with the target screen's four values and put back
                ' at the end. Because both redirect calls pass False, execution does reach that
                ' restore.
                StrHold = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = dcollScreenParam("MnuId") + "|"
                HdnPageQryStrVal.Value += dcollScreenParam("ScreenId") + "|"
                HdnPageQryStrVal.Value += dcollScreenParam("MenuPath") + "|"
                HdnPageQryStrVal.Value += dcollScreenParam("AccessRights")
                ' The target screen's CALLED entry becomes acronym, screen type, mode and key
                ' fields joined by StrSeperator. The mode is also kept separately as PrntTlBarAXN.
                Session.Item(dcollScreenParam("ScreenId") & "CALLED") = dcollScreenParam("ScrAcronym") + StrSeperator
                Session.Item(dcollScreenParam("ScreenId") & "CALLED") += dcollScreenParam("ScrType") + StrSeperator
                Session.Item(dcollScreenParam("ScreenId") & "CALLED") += dcollScreenParam("Mode") + StrSeperator
                Session.Item(dcollScreenParam("ScreenId") & "CALLED") += dcollScreenParam("KeyFields")
                Session.Item(dcollScreenParam("ScreenId") & "PrntTlBarAXN") = dcollScreenParam("Mode")
                ' When SplitLength exceeds 1, "EV" and "N" screen types open PageType through the
                ' OpenNewWindow startup script, with "EV" also setting evScrType. Every other case
                ' redirects.
                If dcollScreenParam("SplitLength") > 1 Then
                    Select Case UCase(dcollScreenParam("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", dcollScreenParam("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", dcollScreenParam("PageType"))
                        Case Else
                            Response.Redirect(dcollScreenParam("PageType"), False)
                    End Select
                Else
                    Response.Redirect(dcollScreenParam("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrHold
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Updates every ColnEntVar entry whose NAME matches, not just the first. ColnEntVar must not
    ''' be Nothing here, because UBound is called on it directly.
    ''' </summary>
    Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i As Integer
            Dim StrInnerVal As Object
            For i = 0 To UBound(ColnEntVar)
                If ColnEntVar(i)("NAME") = ItemName Then
                    StrInnerVal = ColnEntVar(i)("INNERTEXT")
                    ' Collection items cannot be replaced in place, so INNERTEXT is removed and
                    ' re-added under the same key.
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ' With Append set, an entry holding "AB" given "C" becomes "ABC".
                        ColnEntVar(i).Add(StrInnerVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns "" when nothing
    ''' matches or ColnEntVar is Nothing.
    ''' </summary>
    Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim i As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                For i = 0 To UBound(ColnEntVar)
                    If ColnEntVar(i)("NAME") = ItemName Then
                        FnRtnColValue = CType(ColnEntVar(i)("INNERTEXT"), String)
                        Exit For
                    End If
                Next
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Counts the direct children of the ERRMSG root whose tag matches MsgType, ignoring case. For
    ''' example, &lt;ERRMSG&gt;&lt;Validations/&gt;&lt;/ERRMSG&gt; with "VALIDATIONS" gives True. A
    ''' document without an ERRMSG root throws.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim objXMLNd As XmlNode
        Dim XDoc As New XmlDocument
        Dim Cnt As Integer
        Try
            XDoc.LoadXml(StrXML)
            objXMLNd = XDoc.SelectSingleNode("ERRMSG")
            For Each XChild As XmlNode In objXMLNd.ChildNodes
                If UCase(XChild.Name) = UCase(MsgType) Then Cnt += 1
            Next
            ' With no match the function ends without a Return, so the Boolean default False is
            ' returned.
            If Cnt > 0 Then
                Return True
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies BTNTYPE, DEFFOCUS and DEFEVENT from ERRMSG/MSGBOXSET into the ByRef arguments.
    ''' FnShowMsgPage calls it only after confirming MSGBOXSET exists.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XMldoc As Xml.XmlElement
            XMldoc = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XMldoc("BTNTYPE").InnerText
            StrDefFocus = XMldoc("DEFFOCUS").InnerText
            StrDefEvent = XMldoc("DEFEVENT").InnerText
            XMldoc = Nothing
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Shows StrRtnErrMsg through the client FnDispMsg function. Button type, default focus and
    ''' default event come from MSGBOXSET when present, otherwise from Action. Actions not listed
    ''' leave all three empty.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim XDoc As New XmlDocument
        Dim objXMLNd As XmlNode
        Dim StrMsg As String
        Dim blnMsgExists As Boolean
        Dim StrBtnTyp As String
        Dim StrDefFocus As String
        Dim StrDefEvent As String
        Dim StrChildYes As String
        Dim strCurScrType As String
        Try
            XDoc.LoadXml(StrRtnErrMsg)
            objXMLNd = XDoc.SelectSingleNode("ERRMSG")
            If objXMLNd.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnTyp, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D"
                        StrBtnTyp = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                    Case "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnTyp = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' The tag names are compared upper-cased, so the tag match does not
                        ' depend on case.
                        blnMsgExists = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        ' A business-rule exception turns the message into a yes/no question.
                        ' Resource P038 is appended to MSGVALUE, and the default event is "no".
                        If blnMsgExists Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnTyp = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                        Else
                            StrBtnTyp = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                    Case "CN"
                        ' Only pages with a child page get the P039 text, passed as FnDispMsg's
                        ' last argument, with yes as both focus and default event.
                        If blnHasChildPage Then
                            StrChildYes = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnTyp = "yesno" : StrDefFocus = "yes" : StrDefEvent = "yes"
                        Else
                            StrBtnTyp = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                End Select
            End If

            'Check if Action = E and Normal Error 
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                ' An "E" action with an empty MSGVALUE shows no box and reloads from the dataset
                ' instead. Because And does not short-circuit, MSGVALUE is read for every action.
                FnRetriveFromDs()
            Else
                ' The XML is JavaScript-string-encoded so quotes or line breaks in it cannot end
                ' the quoted argument early.
                StrMsg = "<SCRIPT language='javascript'>FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + StrBtnTyp + "', 'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "','" + StrChildYes + "');"
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    '''Set the strCurScrType After Process
                    If Not ViewState("ScrType") = Nothing Then
                        ' An empty ScrType compares equal to Nothing in Visual Basic, so it falls
                        ' through to the child-page check. That check yields "Y" for a page with a
                        ' child and "N" otherwise.
                        strCurScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        strCurScrType = "Y"
                    Else
                        strCurScrType = "N"
                    End If
                    HdnScrType.Value = Trim(strCurScrType)
                    StrMsg += "FnAfterTBaction('" + Trim(strCurScrType) + "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ' After a validation message, ToolTxt is reset to the toolbar action saved in
                    ' PreTBAction, and the toolbar is rebuilt for the current screen type.
                    ToolTxt.Value = ViewState("PreTBAction")
                    '''Set the strCurScrType After Validations
                    If Not ViewState("ScrType") = Nothing Then
                        strCurScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        strCurScrType = "Y"
                    Else
                        strCurScrType = "N"
                    End If
                    HdnScrType.Value = Trim(strCurScrType)
                    StrMsg += "objTB.Build('" + Trim(strCurScrType) + "');objTB.fnChangeTBBtn('" + Trim(strCurScrType) + "');"
                End If
                StrMsg += "</SCRIPT>"
                ' The script is registered under the key "ErrorMsg", and the final message is kept
                ' in ViewState for later postbacks.
                RegisterStartupScript("ErrorMsg", StrMsg)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The new inner XML is the first MSGVALUE element's current content followed by value,
    ''' whatever TagName is. It is written into the first TagName element, and the whole document is
    ''' returned. For example, "Limit exceeded." plus "Continue?" becomes "Limit
    ''' exceeded.Continue?".
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As New XmlDocument
            XDoc.LoadXml(XMLStr)
            Dim XElmt As XmlElement
            XElmt = XDoc.GetElementsByTagName(TagName).Item(0)
            ' Assigning InnerXml parses value as markup, so it must be well-formed XML text.
            XElmt.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XDoc.InnerXml
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the inner XML of the first element with that tag, searched anywhere in the document
    ''' with a case-sensitive match, or "" when there is none.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As New XmlDocument
            XDoc.LoadXml(Str)
            Dim XNdList As XmlNodeList
            XNdList = XDoc.GetElementsByTagName(TagName)
            If XNdList.Count > 0 Then
                FnGetTagValue = XNdList(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the part at a one-based position in a pipe-delimited string. For example,
    ''' "M1|S2|P3|R4" with 2 gives "S2", and "M1|S2" with 4 gives "". Positions below 1 make the
    ''' index negative and throw.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim StrMnuScrPthRgt(4) As String
        Try
            'Assigning the Input string array of 4 values
            StrMnuScrPthRgt = Split(Value, "|")
            'Array of 4 values need to be assigned based on the input given
            'Check Done to verify whather the input string array has all the four values or not
            If StrMnuScrPthRgt.Length >= ForMenuOrScreenOrPathOrRights Then
                'For Menu Id  pass the value as 1, For Screen Id pass the value as 2,For Menu Path pass the value as 3, For Acess Rights pass the Value as 4
                Return StrMnuScrPthRgt(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session's UNQID with the screen id and key fields to
    ''' objUIFunctions.FnGetUnAuthorizedId and returns its array unchanged, typed as Object.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Dim StrOutput(2) As String
        Dim LoginId As String
        Try
            LoginId = Session("UNQID")
            StrOutput = objUIFunctions.FnGetUnAuthorizedId(LoginId, ScrId, KeyFields)
            Return StrOutput
        Catch Ex As Exception
            Throw
        End Try
    End Function

End Class
