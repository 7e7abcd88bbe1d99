Imports System.Web
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Collections.Generic
Imports WELNONOFRW.FRW.TTUtils
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTContainedScreens
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Array

Partial Public Class UL_AcctSchDetl_Add
    Inherits System.Web.UI.Page

#Region "Global Variables"

#End Region

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrScrId As String
            Dim StrMnuId As String
            Dim StrMenuPath As String
            Dim StrAcsRSts As String
            'Now assigning the querystringvalues from hiddent field
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            ' The hidden field holds the menu id, screen id, menu path and access rights as one
            ' pipe-separated string; FnRetPageHdnVal picks each part by its 1-based position, so a
            ' missing part comes back as an empty string.
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAcsRSts = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            ' The switch reads the trimmed ToolTxt value rather than Action. Any value other than
            ' "G", "H" or "U" falls through, so nothing is audited, stored or redirected.
            Select Case ToolTxt.Value.Trim()
                Case "G"
                    If blnFrmShowMsg = False Then
                        ' Passing blnFrmShowMsg as True skips this audit row while the rest of the
                        ' draft handling still runs.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    'Now checking if the current action is triggered if so the response is redirected else its directly called
                    If FnRtnColValue("evOprtnTag") = "V" Then 'the tag giving clue for main form view is called
                        ' Session.Add raises an error if the same screen id plus "CALLED" key is
                        ' already present, so this branch depends on that entry having been
                        ' cleared before.
                        Session.Add(StrScrId + "CALLED", "G") 'adding the current tool triggered to determine
                        FnChangeColValues("evOprtnTag", "G", False)
                        'making OprTag form V to G in columns object stored in session
                        AsgnEntColintoStorage()
                        ' Both the column collection and the dataset fields are saved before the
                        ' redirect, so the page loaded from StrAddPageName starts from the "G"
                        ' tag, not "V".
                        AsgnDsfldsintoSession()
                        If (IsChildPage = True) Then
                            ' Passing False to Response.Redirect does not end the response, so
                            ' execution returns here and the method finishes normally. CHILD=YES
                            ' is added only when IsChildPage is True.
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAcsRSts + "&MID=" + StrMnuId + "&SCR=" + StrScrId + "&MPT=" + StrMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAcsRSts + "&MID=" + StrMnuId + "&SCR=" + StrScrId + "&MPT=" + StrMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        ' Outside view mode the tag is changed first, so ProcGetDraftAction
                        ' already sees "G". Its results are saved to storage afterwards.
                        FnChangeColValues("evOprtnTag", "G", False)
                        ProcGetDraftAction()

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                ' History follows the same two paths as Draft. The only differences are the audit
                ' text, the "H" tag and ProcGetHistoryAction.
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'the tag giving clue for main form view is called
                        Session.Add(StrScrId + "CALLED", "H") 'adding the current tool triggered to determine
                        FnChangeColValues("evOprtnTag", "H", False)
                        'making OprTag form V to H in columns object stored in session
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If (IsChildPage = True) Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAcsRSts + "&MID=" + StrMnuId + "&SCR=" + StrScrId + "&MPT=" + StrMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAcsRSts + "&MID=" + StrMnuId + "&SCR=" + StrScrId + "&MPT=" + StrMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", "H", False)
                        ProcGetHistoryAction()

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                ' Unauthorised follows the same pattern with the "U" tag and ProcGetUnauthorised.
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then 'the tag giving clue for main form view is called
                        Session.Add(StrScrId + "CALLED", "U") 'adding the current tool triggered to determine
                        FnChangeColValues("evOprtnTag", "U", False)
                        'making OprTag form V to U in columns object stored in session
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If (IsChildPage = True) Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAcsRSts + "&MID=" + StrMnuId + "&SCR=" + StrScrId + "&MPT=" + StrMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAcsRSts + "&MID=" + StrMnuId + "&SCR=" + StrScrId + "&MPT=" + StrMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U", False)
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
    ''' Runs the quick-jump box: the upper-cased txtGetIt text, the current screen id, the user id
    ''' and the job role go to FnGetItCommon. The returned collection decides whether a target
    ''' screen opens. Nothing means the code was not resolved, so focus returns to the box and
    ''' nothing else changes.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim strGetIt As String
            Dim objColl As New Collection
            strGetIt = (Request.Form("txtGetIt")).ToUpper
            objColl = objUIFunctions.FnGetItCommon(strGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(objColl) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            ' Only a HasValues item equal to -1 continues. Any other value leaves the page
            ' unchanged apart from BtnTriggered.
            If objColl.Item("HasValues") = -1 Then
                'To Handle PickList In GetIt
                Dim strOldContent As String
                strOldContent = HdnPageQryStrVal.Value
                ' The target screen's values are written in the same MID|SCR|MPT|ACR layout that
                ' FnRetPageHdnVal splits. For example, "M7|S3|Root|RW" yields "S3" at position 2.
                HdnPageQryStrVal.Value = objColl.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += objColl.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += objColl.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += objColl.Item("AccessRights")
                'End Handle PickList
                Session.Item(objColl.Item("ScreenId") & "CALLED") = objColl.Item("ScrAcronym") + StrSeperator
                Session.Item(objColl.Item("ScreenId") & "CALLED") += objColl.Item("ScrType") + StrSeperator
                Session.Item(objColl.Item("ScreenId") & "CALLED") += objColl.Item("Mode") + StrSeperator
                Session.Item(objColl.Item("ScreenId") & "CALLED") += objColl.Item("KeyFields")
                Session.Item(objColl.Item("ScreenId") & "PrntTlBarAXN") = objColl.Item("Mode")

                ' The same PageType value serves as startup script text for "EV" and "N" types and
                ' as a redirect URL otherwise. When SplitLength is 1 or less, the code always
                ' redirects.
                If objColl.Item("SplitLength") > 1 Then
                    Select Case UCase(objColl.Item("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", objColl("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", objColl("PageType"))
                        Case Else
                            Response.Redirect(objColl("PageType"), False)
                    End Select
                Else
                    Response.Redirect(objColl("PageType"), False)
                End If
                ' The current screen's original hidden value is put back. Because Redirect was
                ' called with False, this line runs even after a redirect.
                HdnPageQryStrVal.Value = strOldContent
                'End Handle PickList
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Each ColnEntVar entry is a keyed Collection. Every entry whose NAME matches is updated
    ''' because the loop never exits early. With Append True, an INNERTEXT of "V" and an ItemValue
    ''' of "G" gives "VG". No Nothing check is made on ColnEntVar before UBound.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim I As Integer
            Dim PrevVal As Object
            For I = 0 To UBound(ColnEntVar)
                If ColnEntVar(I).Item("NAME") = ItemName Then
                    PrevVal = ColnEntVar(I).Item("INNERTEXT")
                    ' A Collection item cannot be reassigned by key, so the old INNERTEXT is
                    ' removed and a new item is added under the same key.
                    ColnEntVar(I).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(I).Add(PrevVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(I).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns "" when ColnEntVar
    ''' is Nothing or no entry matches.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim I As Integer
            FnRtnColValue = ""
            If IsNothing(ColnEntVar) = False Then
                For I = 0 To UBound(ColnEntVar)
                    If ColnEntVar(I).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(I).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Counts the direct children of the root ERRMSG element that are named MsgType. The XPath
    ''' match is case-sensitive, so callers upper-case both the XML and the type. If nothing
    ''' matches, the function keeps its default of False. A root with another name leaves
    ''' ObjXMLErrMsg as Nothing, which raises an error.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim ObjXMLDoc As XmlDocument
            Dim ObjXMLErrMsg As XmlNode
            Dim ErrMsgCnt As Integer
            ObjXMLDoc = New XmlDocument
            ObjXMLDoc.LoadXml(StrXML)
            ObjXMLErrMsg = ObjXMLDoc.SelectSingleNode("ERRMSG")
            ErrMsgCnt = ObjXMLErrMsg.SelectNodes(MsgType).Count
            If ErrMsgCnt > 0 Then FnIsMsgTypeExist = True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the BTNTYPE, DEFFOCUS and DEFEVENT texts from ERRMSG/MSGBOXSET into the three ByRef
    ''' arguments. It assumes that all three elements exist.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim ObjXMLNode As XmlElement
            ObjXMLNode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = ObjXMLNode.Item("BTNTYPE").InnerText
            StrDefFocus = ObjXMLNode.Item("DEFFOCUS").InnerText
            StrDefEvent = ObjXMLNode.Item("DEFEVENT").InnerText
            ObjXMLNode = Nothing
        Catch
            Throw
        End Try
    End Function

    'StrRtnErrMsg as a variable set as global value.
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        ' Builds the client-side FnDispMsg call from the global StrRtnErrMsg XML. Button type,
        ' focus and default event come from MSGBOXSET when present, or otherwise from the action
        ' code. Any follow-up toolbar script depends on whether the message holds Process or
        ' Validations entries.
        Try
            Dim StrShwMsgScr As String
            Dim ObjXMLDoc As XmlDocument
            Dim ObjNode As XmlNode
            Dim StrDefEvent As String, StrDefFocus As String, StrOkBtnVal As String, NextScr As String, StrBtnType As String
            ObjXMLDoc = New XmlDocument
            ObjXMLDoc.LoadXml(StrRtnErrMsg)
            ObjNode = ObjXMLDoc.SelectSingleNode("ERRMSG")
            ' A MSGBOXSET block in the message takes precedence over every action-based default
            ' below.
            If ObjNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(ObjXMLDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' These action codes always get a single OK button, whatever the message
                    ' contains.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' For create, amend or edit actions with business-rule exceptions, the
                        ' P038 resource text is appended to MSGVALUE and the dialog asks yes or
                        ' no, with Yes focused and No as the default event.
                        If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions")) = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                        Else : StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                    ' "CN" asks yes or no only when a child page exists. NextScr then carries the
                    ' P039 text, and it stays empty in every other case. Actions not listed leave
                    ' all three settings unset, so they go into the script as empty strings.
                    Case "CN"
                        If blnHasChildPage = True Then
                            NextScr = objTdll.FNReadResource("P039", strlang, "MSG")

                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                End Select
            End If
            ' VB's And evaluates both sides, so StrRtnErrMsg is parsed here for every action. An
            ' edit with an empty MSGVALUE shows no dialog and reloads through FnRetriveFromDs
            ' instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' Backslashes are escaped before quotes and line breaks so the added escape
                ' characters are not doubled. For example, it's becomes it\'s inside the
                ' JavaScript single-quoted literal.
                StrShwMsgScr = "<SCRIPT language='javascript'>FnDispMsg('" & Replace(Replace(Replace(Replace(StrRtnErrMsg, "\", "\\"), "'", "\'"), vbCr, "\r"), vbLf, "\n") & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & NextScr & "');"
                ' After a toolbar action, a Process message also calls FnAfterTBaction with the
                ' screen type. The ElseIf means a message with both Process and Validations
                ' entries gets only this branch.
                If AfterTbAction = True And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) = True Then


                    Dim strRetVal As String
                    ' Without a stored ScrType, the type falls back to "Y" when the page has a
                    ' child page and to "N" otherwise. The same rule is repeated in the
                    ' Validations branch.
                    If ViewState("ScrType") <> Nothing Then
                        strRetVal = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            strRetVal = "Y"
                        Else
                            strRetVal = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strRetVal)

                    StrShwMsgScr = StrShwMsgScr + "FnAfterTBaction('" & Trim(strRetVal) & "');"
                ElseIf FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) = True Then
                    ' On validation failure, ToolTxt is reset to the previous toolbar action and
                    ' the toolbar is rebuilt, so the page stays in its earlier mode.
                    ToolTxt.Value = ViewState("PreTBAction")
                    Dim strRetVal As String
                    If ViewState("ScrType") <> Nothing Then
                        strRetVal = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            strRetVal = "Y"
                        Else
                            strRetVal = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strRetVal)
                    StrShwMsgScr = StrShwMsgScr + "objTB.Build('" & Trim(strRetVal) & "');" + "objTB.fnChangeTBBtn('" & Trim(strRetVal) & "');"

                End If
                StrShwMsgScr = StrShwMsgScr + "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrShwMsgScr)
                ' The message is kept in ViewState so it is still available on the next postback.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the first element named TagName anywhere in the document. Its new content is the
    ''' current MSGVALUE content followed by value, so "Saved." plus " Continue?" gives "Saved.
    ''' Continue?". Assigning InnerXml parses value as markup. The whole document is returned as a
    ''' string.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim ObjXMLDoc As XmlDocument
            Dim ObjXMLNode As XmlElement
            Dim objNodeLst As XmlNodeList
            ObjXMLDoc = New XmlDocument
            ObjXMLDoc.LoadXml(XMLStr)
            ObjXMLNode = ObjXMLDoc.GetElementsByTagName(TagName).Item(0)
            ObjXMLNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return ObjXMLDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the InnerXml, including any markup, of the first element named TagName at any depth.
    ''' It returns "" when no such element exists.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim ObjXMLDoc As XmlDocument
            Dim ObjNodeLst As XmlNodeList
            ObjXMLDoc = New XmlDocument
            ObjXMLDoc.LoadXml(Str)
            ObjNodeLst = ObjXMLDoc.GetElementsByTagName(TagName)
            If ObjNodeLst.Count > 0 Then
                Return ObjNodeLst(0).InnerXml
            Else : Return ""
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits on "|" and uses a 1-based position. "M1|S1|P1|R" gives "R" at position 4 and "" at
    ''' position 5. An empty Value splits into one empty field, so position 1 also gives "".
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrArr(4) As String
            StrArr = Split(Value, "|")
            If StrArr.Length < ForMenuOrScreenOrPathOrRights Then
                Return ""
            Else
                Return StrArr(ForMenuOrScreenOrPathOrRights - 1)
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Uses the UNQID already stored in the session together with the screen id and key fields, and
    ''' returns whatever array FnGetUnAuthorizedId produces.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Dim IdArr(2) As String
        Try
            Dim UnqId As String
            UnqId = Session("UNQID") 'fetching the value from session which is assigned during before control 
            IdArr = objUIFunctions.FnGetUnAuthorizedId(UnqId, ScrId, KeyFields) 'Function is called from clsgenui with UNAID and status from TTUnAuthData**
            Return IdArr
        Catch
            Throw
        End Try
    End Function

End Class
