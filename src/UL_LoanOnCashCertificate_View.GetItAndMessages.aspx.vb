Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls.HtmlControl
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Xml.XPath
Imports System.Web.Services
Imports System.Web.Script.Serialization

Imports WELNONOFRW.clsGeneral
Imports WELNONOFRW.FRW.TTDeveloper


Partial Class UL_LoanOnCashCertificate_View
    Inherits System.Web.UI.Page


#Region "toolbar"
    ''' <summary>
    ''' Handles the Get Draft ("G"), History ("H") and Get Unauthorised ("U") toolbar values posted
    ''' in ToolTxt. The menu, screen, path and rights ids are read from the pipe-separated
    ''' HdnPageQryStrVal. On a view page (operation tag "V") each branch hands the action over to
    ''' StrAddPageName by redirect. Otherwise it runs the action on this page. Any other ToolTxt
    ''' value does nothing.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Dim StrMnuId, StrScrId, StrMptId, StrAcr As String
        Try
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMptId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            If ToolTxt.Value.Trim() = "G" Then
                ' When blnFrmShowMsg is True no audit row is written for this action; otherwise a
                ' "GetDraft" screen audit is recorded with today's date.
                If blnFrmShowMsg <> True Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' The called action is stored under the screen id plus "CALLED".
                    ' Page_PreRender removes that key on a first load of the screen.
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' The operation tag is switched before the entity collection and dataset are
                    ' stored, so the stored copies carry "G" to the page opened by the redirect.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Redirect with False does not end the response, so execution falls
                        ' through to the end of the method. Child pages add CHILD=YES to the query
                        ' string.
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAcr + "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAcr + "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' Not on a view page, so the draft is fetched here. The entity collection and
                    ' dataset are stored only after ProcGetDraftAction, so they keep its result.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "H" Then
                ' Same pattern as the "G" branch, audited as "History".
                If blnFrmShowMsg <> True Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAcr + "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAcr + "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' The tag is changed before ProcGetHistoryAction runs, so that call sees "H".
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "U" Then


                ' Same pattern as the "G" branch, audited as "GetUnauthorised".
                If blnFrmShowMsg <> True Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAcr + "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAcr + "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' The tag is set to "U" before ProcGetUnauthorised, and the state is stored
                    ' after it.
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

#Region "Getit"
    ''' <summary>
    ''' Looks up the uppercased txtGetIt form value for the current screen, user and job role. A
    ''' Nothing result puts focus back on the text box. Otherwise the target screen's session
    ''' entries are written and the target is opened in a new window or by redirect.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim strItemName As String
            Dim column As Collection
            strItemName = Request.Form("txtGetIt").ToUpper

            column = New Collection
            column = objUIFunctions.FnGetItCommon(strItemName, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(column) Then
                SetFocus("txtGetIt")
            Else
                ' BtnTriggered tells Page_Load on the opened screen's first load to run
                ' FnGetItAction once and remove the flag.
                Session("BtnTriggered") = "btnGetIt"
                ' -1 in HasValues marks a lookup that found a screen; any other value leaves the
                ' page as it is.
                If column("HasValues") = -1 Then
                    Dim tempKeyAccessMenu As String

                    ' This page's own hidden value is kept so it can be put back at the end. In
                    ' between, the field holds the target's ids in the MID|SCR|MPT|ACR order that
                    ' FnRetPageHdnVal reads.
                    tempKeyAccessMenu = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = column("MnuId") + "|"
                    HdnPageQryStrVal.Value += column("ScreenId") + "|"
                    HdnPageQryStrVal.Value += column("MenuPath") + "|"
                    HdnPageQryStrVal.Value += column("AccessRights")

                    ' The target's CALLED entry joins acronym, screen type, mode and key fields
                    ' with StrSeperator, keyed by the target screen id.
                    Session.Item(column.Item("ScreenId") & "CALLED") = column.Item("ScrAcronym") + StrSeperator
                    Session.Item(column.Item("ScreenId") & "CALLED") += column.Item("ScrType") + StrSeperator
                    Session.Item(column.Item("ScreenId") & "CALLED") += column.Item("Mode") + StrSeperator
                    Session.Item(column.Item("ScreenId") & "CALLED") += column.Item("KeyFields")

                    ' The mode is also stored as the target's parent toolbar action.
                    ' Page_PreRender clears it on that screen's first load.
                    Session.Item(column.Item("ScreenId") & "PrntTlBarAXN") = column.Item("Mode")

                    ' With SplitLength above 1, screen types "EV" and "N" open PageType as a
                    ' startup script for a new window, and any other type redirects. "EV" also
                    ' sets evScrType, which Page_Load moves into view state.
                    If column("SplitLength") > 1 Then

                        Select Case UCase(column("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", column.Item("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", column.Item("PageType"))
                            Case Else
                                Response.Redirect(column.Item("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(column.Item("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = tempKeyAccessMenu
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Entity column values"
    ''' <summary>
    ''' ColnEntVar holds one Collection per entity variable, keyed "NAME" and "INNERTEXT". A
    ''' Collection item cannot be overwritten, so INNERTEXT is removed and added again. Every entry
    ''' whose NAME matches is updated, since the loop does not exit early.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim OldVal As Object
            Dim TblCtr As Integer
            For TblCtr = 0 To UBound(ColnEntVar)
                If ColnEntVar(TblCtr).Item("NAME") = ItemName Then
                    OldVal = ColnEntVar(TblCtr).Item("INNERTEXT")
                    ColnEntVar(TblCtr).Remove("INNERTEXT")
                    If Append Then
                        ' With Append, string values are joined: an old "AB" and an ItemValue of
                        ' "C" give "ABC".
                        ColnEntVar(TblCtr).Add(OldVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(TblCtr).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns INNERTEXT of the first entry whose NAME matches. It returns "" when ColnEntVar is
    ''' Nothing or no entry matches.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                Dim x As Integer
                Dim TblCtr As Integer
                x = UBound(ColnEntVar)
                For TblCtr = 0 To x
                    If ColnEntVar(TblCtr).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(TblCtr).Item("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Message Settings"
    ''' <summary>
    ''' Counts the elements named MsgType directly under the ERRMSG root. It returns True for one or
    ''' more and the Boolean default False otherwise. Callers uppercase both the XML and the name,
    ''' so the match ignores case.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim xNdTmp As XmlNode
        Dim BrExpnNdCnt As Integer

        Try
            Dim XDoc As New XmlDocument
            XDoc.LoadXml(StrXML)
            xNdTmp = XDoc.SelectSingleNode("ERRMSG")
            ' Without an ERRMSG root, xNdTmp is Nothing and this line throws.
            BrExpnNdCnt = xNdTmp.SelectNodes(MsgType).Count
            If BrExpnNdCnt > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads BTNTYPE, DEFFOCUS and DEFEVENT under ERRMSG/MSGBOXSET into the ByRef arguments. All
    ''' three elements must be present or the InnerText access throws.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XNodeTmp As XmlElement
            XNodeTmp = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XNodeTmp("BTNTYPE").InnerText
            StrDefFocus = XNodeTmp("DEFFOCUS").InnerText
            StrDefEvent = XNodeTmp("DEFEVENT").InnerText
            XNodeTmp = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Shows the class-level StrRtnErrMsg through the client FnDispMsg. Button settings come from
    ''' MSGBOXSET when the XML has one, and otherwise from Action.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrShowMsg As String
            Dim StrBtnType As String
            Dim StrDefEvent As String
            Dim StrDefFocus As String
            Dim StrScrType As String
            Dim xNode As XmlNode
            Dim strChildPgeMsg As String
            Dim XDoc As New XmlDocument
            'Loading the XML to show the messages
            XDoc.LoadXml(StrRtnErrMsg)
            xNode = XDoc.SelectSingleNode("ERRMSG")
            If xNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' Action codes listed here get a single OK button with OK focus and default.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P" 'Forward, Save, Rejection, Render, Return, History, Get Draft, Get UnAuthorized, Posting Batch, Verification of ProofRead, Authorize, Print
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E" 'Cancel,Authorize
                        ' On Cancel, Authorize or "E", business-rule exceptions get resource text
                        ' P038 appended to MSGVALUE. The box becomes yes/no with focus on yes and
                        ' a default of no.
                        If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions")) Then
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

                        ' For "CN" on a screen with a child page, the P039 text is passed as the
                        ' last FnDispMsg argument, with a yes/no box defaulting to yes.
                        If blnHasChildPage Then 'Screen has child page

                            strChildPgeMsg = objTdll.FNReadResource("P039", strlang, "MSG")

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

            ' An "E" action with an empty MSGVALUE shows no box and refills the controls from the
            ' dataset instead.
            If (Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "") Then
                FnRetriveFromDs()
            Else
                ' Backslashes are escaped first, so the escapes added after them are not doubled.
                ' For example, it's becomes it\'s, and a CR LF pair becomes \r\n inside the
                ' JavaScript string.
                StrShowMsg = "<SCRIPT language='javascript'>FnDispMsg('" + StrRtnErrMsg.Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n") + "','','','" + StrBtnType + "', 'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "','" + strChildPgeMsg + "');"
                ' A process message after a toolbar action calls FnAfterTBaction. The screen type
                ' comes from view state, or is "Y" or "N" depending on whether the screen has a
                ' child page.
                If AfterTbAction = True And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) Then 'If the after toolbar action is true and the message is a process message.
                    If ViewState.Item("ScrType") <> Nothing Then
                        StrScrType = ViewState.Item("ScrType")
                    Else
                        If blnHasChildPage Then 'Screen has child page
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrShowMsg = StrShowMsg + "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) Then 'Validations
                    ' On a validation message, ToolTxt goes back to the previous toolbar action
                    ' and the toolbar is rebuilt for the screen type.
                    ToolTxt.Value = ViewState.Item("PreTBAction")
                    If ViewState.Item("ScrType") <> Nothing Then
                        StrScrType = ViewState.Item("ScrType")
                    Else
                        If blnHasChildPage Then 'Screen has child page
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrShowMsg = StrShowMsg + "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If
                StrShowMsg = StrShowMsg + "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrShowMsg)
                ' The shown message is kept in view state for later postbacks.
                ViewState.Item("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "XML tag set and get"
    ''' <summary>
    ''' Replaces the first TagName element's content with the current MSGVALUE text followed by
    ''' value, and returns the whole document. value is set as inner XML, so it is parsed as markup.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim objDoc As New XmlDocument
            Dim ElemNode As XmlElement
            objDoc.LoadXml(XMLStr)
            ElemNode = objDoc.GetElementsByTagName(TagName).Item(0)
            ElemNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            FnSetTagValue = objDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the inner XML of the first element named TagName anywhere in the document, or ""
    ''' when there is none. For example,
    ''' "&lt;ERRMSG&gt;&lt;MSGVALUE&gt;Hi&lt;/MSGVALUE&gt;&lt;/ERRMSG&gt;" with MSGVALUE gives "Hi".
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim objDoc As New XmlDocument
            Dim objNodes As XmlNodeList
            objDoc.LoadXml(Str)
            objNodes = objDoc.GetElementsByTagName(TagName)
            If objNodes.Count > 0 Then
                FnGetTagValue = objNodes(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "HiddenField Split"

    ''' <summary>
    ''' Positions start at 1. For "M1|S2|P3|R4", position 2 gives "S2", and position 5 gives ""
    ''' because only four fields exist.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim TemStr() As String
        Try
            ReDim TemStr(4)
            ' Split returns a new array, so the size set by ReDim is not kept.
            TemStr = Split(Value, "|")
            If TemStr.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = TemStr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Common Gethead UnAuthorized Record"
    ''' <summary>
    ''' Passes the session UNQID, screen id and key fields to objUIFunctions and returns its result
    ''' as received, replacing the three-element array declared here.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Dim strSplitVal(2) As String
        Dim strunqid As String
        Try
            strunqid = Session("UNQID")
            strSplitVal = objUIFunctions.FnGetUnAuthorizedId(strunqid, ScrId, KeyFields)
            Return strSplitVal
        Catch
            Throw
        End Try
    End Function
#End Region
End Class
