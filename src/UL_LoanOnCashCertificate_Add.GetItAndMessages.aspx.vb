' Handles the toolbar's Get Draft, History and Unauthorised actions, the "Get It" acronym jump to
' another screen, and the server-built message box for this page. The page context lives in
' HdnPageQryStrVal as a pipe-delimited string of menu id, screen id, menu path and access rights.
' Toolbar actions read the action letter from ToolTxt, write an audit row, set evOprtnTag in the
' ColnEntVar collections, and then either redirect to the add page or run the matching procedure
' in place. Messages arrive as XML with an ERRMSG root in StrRtnErrMsg. FnShowMsgPage picks the
' button settings and registers a startup script that calls FnDispMsg.
Imports System.Xml
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Data.OleDb
Imports System.Exception
Imports System.Web.HttpApplication
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TData
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.BusinessServices
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Web.Script.Serialization
Imports System.IO
Imports ClosedXML.Excel

Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page

#Region "Global Variables"

#End Region

#Region "Toolbar Actions"


    '*********************** Purpose :To Insert audit info when getdraft action is taken
    '                           And to redirect to Amend Screen.
    '                           Also after clicking on Get Draft button it switch to Amend Screen.

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' Each context value is taken by position from the pipe-delimited hidden field, so a
        ' missing position yields an empty string rather than an error.
        Try
            Dim StrMnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim StrMPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim StrARight As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ' Only the codes G, H and U are handled here. Any other value in ToolTxt passes
            ' through with no effect.
            If ToolTxt.Value.Trim() = "G" Then                                                          'Get Draft action is performed
                ' When blnFrmShowMsg is True the audit insert is skipped, but the rest of the
                ' action still runs.
                If Not blnFrmShowMsg Then
                    ' Writes one audit row for the screen with today's date, formatted by
                    ' Global_asax.DateFormat, and the label "GetDraft".
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                'To insert audit info.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")                                            'Change evOprtnTag value from V to G before redirecting to Amend 
                    AsgnEntColintoStorage()                                                           'Store ColnEntVar in Storage field before redirecting to Amend
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Redirect with False lets the page lifecycle finish instead of aborting
                        ' the thread inside this Try. CHILD=YES is appended only for child pages.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrARight & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrARight & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' When the page is not in view mode, the action runs on this page. The tag is
                    ' set first, and the collections are saved to storage and session only after
                    ' ProcGetDraftAction returns.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim() = "H" Then                                                          'Get History action is performed
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                'To insert audit info.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")                                            'Change evOprtnTag value from V to H before redirecting to Amend 
                    AsgnEntColintoStorage()                                                           'Store ColnEntVar in Storage before redirecting to Amend
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrARight & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrARight & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim() = "U" Then                                                          'Get UnAuthorised action is performed
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                'To insert audit info.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")                                            'Change evOprtnTag value from V to U before redirecting to Amend 
                    AsgnEntColintoStorage()                                                           'Store ColnEntVar in Storage before redirecting to Amend
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrARight & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrARight & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            End If

        Catch
            ' Exceptions are rethrown unchanged, so the caller decides how to report them.
            Throw
        End Try
    End Function

    Private Function FnGetIt()
        Try
            ' The typed acronym is upper-cased, so lookups do not depend on how the user typed it.
            Dim StrTypedAcr As String = Request.Form("txtGetIt").ToUpper
            Dim ReturnColl As Collection
            ReturnColl = New Collection

            ' The shared helper resolves the acronym for the current user and job role. A Nothing
            ' result means no target was found, and focus goes back to the input box.
            ReturnColl = objUIFunctions.FnGetItCommon(StrTypedAcr, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ReturnColl) Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            Dim StrOrgPageQryStr As String
            ' Recorded before the jump so that later code can tell this postback came from the Get
            ' It button.
            Session("BtnTriggered") = "btnGetIt"

            ' HasValues of -1 is the VB True value. Any other value does nothing beyond setting
            ' BtnTriggered.
            If ReturnColl("HasValues") = -1 Then                                                          'it Will Come if We Enter Full Key with Values
                ' The current context is kept so it can be put back after the jump is queued.
                StrOrgPageQryStr = HdnPageQryStrVal.Value

                ' The hidden field is rebuilt for the target screen in the same MID|SCR|MPT|ACR
                ' order that FnRetPageHdnVal reads. For example, "M1", "S2", "P" and "R" give
                ' "M1|S2|P|R".
                HdnPageQryStrVal.Value = ReturnColl("MnuId") + "|"
                HdnPageQryStrVal.Value += ReturnColl("ScreenId") + "|"
                HdnPageQryStrVal.Value += ReturnColl("MenuPath") + "|"
                HdnPageQryStrVal.Value += ReturnColl("AccessRights")

                ' The target screen's "CALLED" entry is built as acronym, screen type, mode and
                ' key fields, joined by StrSeperator.
                Session.Item(ReturnColl("ScreenId") & "CALLED") = ReturnColl("ScrAcronym") + StrSeperator
                Session.Item(ReturnColl("ScreenId") & "CALLED") += ReturnColl("ScrType") + StrSeperator
                Session.Item(ReturnColl("ScreenId") & "CALLED") += ReturnColl("Mode") + StrSeperator
                Session.Item(ReturnColl("ScreenId") & "CALLED") += ReturnColl("KeyFields")

                ' The mode is kept separately under the target screen's "PrntTlBarAXN" key for the
                ' toolbar settings.
                Session.Item(ReturnColl("ScreenId") & "PrntTlBarAXN") = ReturnColl("Mode")   'To Store The Operation and AxnType to Impose The Tool Bar settings.

                ' When the split length is above 1, screen types EV and N open in a new window
                ' through a startup script and every other type redirects. A split length of 1 or
                ' less always redirects.
                If ReturnColl("SplitLength") > 1 Then
                    If UCase(ReturnColl("ScrType")) = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", ReturnColl("PageType"))
                    ElseIf UCase(ReturnColl("ScrType")) = "N" Then
                        RegisterStartupScript("OpenNewWindow", ReturnColl("PageType"))
                    Else
                        Response.Redirect(ReturnColl("PageType"), False)
                    End If
                Else
                    Response.Redirect(ReturnColl("PageType"), False)
                End If

                ' Restores this page's context. The redirect was issued with False, so execution
                ' reaches this line.
                HdnPageQryStrVal.Value = StrOrgPageQryStr                                       'Will Get Back The Old Form QueryStr
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "ColnEntVar Functions"

    ''' <summary>
    ''' Each ColnEntVar entry is a Collection keyed by "NAME" and "INNERTEXT". A Collection item
    ''' cannot be overwritten, so the value is removed and added again under the same key. Every
    ''' entry with a matching name is updated, not only the first. With Append set, the new text
    ''' follows the old, so "A" with "B" gives "AB". An unmatched name leaves the array unchanged.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i, n As Integer
            Dim TempValue
            n = UBound(ColnEntVar)
            For i = 0 To n
                If ColnEntVar(i).Item("NAME") = ItemName Then
                    TempValue = ColnEntVar(i).Item("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(i).Add(TempValue + ItemValue, "INNERTEXT",,)
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT",,)
                    End If
                End If
            Next i
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns "" when nothing
    ''' matches or when ColnEntVar is Nothing.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            Dim i, n As Integer
            If Not IsNothing(ColnEntVar) Then
                n = UBound(ColnEntVar)
                For i = 0 To n
                    If ColnEntVar(i).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(i).Item("INNERTEXT")
                        Exit For
                    End If
                Next i
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "FnMsgTypeExist"

    ''' <summary>
    ''' Counts only the elements named MsgType that sit directly under the ERRMSG root. Callers
    ''' upper-case both the XML and the name, so the match ignores case. A zero count falls through
    ''' to the default return value of False. XML without an ERRMSG root raises an error, which is
    ''' rethrown.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim ErrDoc As New XmlDocument, ErrCount As Integer
            Dim root As XmlNode
            ErrDoc.LoadXml(StrXML)
            root = ErrDoc.SelectSingleNode("ERRMSG")
            ErrCount = root.SelectNodes(MsgType).Count
            If ErrCount > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Message Type "

    ''' <summary>
    ''' Copies the BTNTYPE, DEFFOCUS and DEFEVENT texts from the ERRMSG/MSGBOXSET element into the
    ''' three ByRef arguments, in that order.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        'To Made The Msg Box Settings to The Required Button Event and MsgButton Settings for Perticular Messages
        Try
            Dim Node As XmlElement
            Node = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = Node.Item("BTNTYPE").InnerText
            StrDefFocus = Node.Item("DEFFOCUS").InnerText
            StrDefEvent = Node.Item("DEFEVENT").InnerText
            Node = Nothing
        Catch
            Throw
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Settings supplied in the message XML under MSGBOXSET take precedence. Only when that element
    ''' is absent are the buttons chosen by the Action code.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim RootNode As XmlNode, StrMsg, StrConfirmMsg As String, DefEv, DefFocus, StrBtnType As String
            Dim doc As New XmlDocument()
            doc.LoadXml(StrRtnErrMsg)   'To Load The Error Message
            RootNode = doc.SelectSingleNode("ERRMSG")
            If RootNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(doc, StrBtnType, DefFocus, DefEv)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        DefFocus = "ok"
                        DefEv = "ok"
                    ' For the codes C, A and E, a business-rule exception appends resource text
                    ' P038 to MSGVALUE and shows a yes/no box with focus on yes and the default
                    ' event set to no.
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            DefFocus = "yes"
                            DefEv = "no"
                        Else
                            StrBtnType = "ok"
                            DefFocus = "ok"
                            DefEv = "ok"
                        End If
                    ' For CN on a page with a child page, resource text P039 becomes the
                    ' confirmation text passed to FnDispMsg.
                    Case "CN"
                        If blnHasChildPage Then
                            StrConfirmMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno"
                            DefFocus = "yes"
                            DefEv = "yes"
                        Else
                            StrBtnType = "ok"
                            DefFocus = "ok"
                            DefEv = "ok"
                        End If
                End Select
            End If
            ' An edit action with an empty MSGVALUE shows no box and reloads the data with
            ' FnRetriveFromDs instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' Backslashes are escaped first so the backslashes added for quotes are not
                ' doubled. For example, it's becomes it\'s. CR and LF become \r and \n so the
                ' JavaScript string literal stays on one line.
                StrMsg = "<SCRIPT language='javascript'>" & _
                "FnDispMsg('" & StrRtnErrMsg.Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n") & "','','','" & StrBtnType & "', 'Alert',true,'" & DefFocus & "','" & DefEv & "','" & StrConfirmMsg & "');"
                'To call function FnAfterTBaction() after the toolbar action ends.
                If AfterTbAction And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) Then
                    Dim strScrtyp As String
                    If ViewState("ScrType") <> Nothing Then strScrtyp = ViewState("ScrType") _
                    Else If blnHasChildPage Then strScrtyp = "Y" Else strScrtyp = "N"
                    HdnScrType.Value = Trim(strScrtyp)
                    StrMsg += "FnAfterTBaction('" & Trim(strScrtyp) & "');"
                Else
                    ' A validation message puts the previous toolbar action from ViewState back
                    ' into ToolTxt and rebuilds the toolbar for the screen type.
                    If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) Then
                        ToolTxt.Value = ViewState("PreTBAction")
                        Dim strScrtyp As String
                        If ViewState("ScrType") <> Nothing Then strScrtyp = ViewState("ScrType") _
                        Else If blnHasChildPage Then strScrtyp = "Y" Else strScrtyp = "N"
                        HdnScrType.Value = Trim(strScrtyp)
                        StrMsg += "objTB.Build('" & Trim(strScrtyp) & "');" _
                                & "objTB.fnChangeTBBtn('" & Trim(strScrtyp) & "');"

                    End If
                End If
                StrMsg += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrMsg)
                ' The final message text is kept in ViewState so it is still available on later
                ' postbacks.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The first element with TagName gets the current MSGVALUE content followed by value. Called
    ''' with MSGVALUE, this appends text, so "Limit exceeded." plus " Continue?" gives "Limit
    ''' exceeded. Continue?". The value is assigned as InnerXml, so any markup in it is parsed.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim doc As XmlDocument, node As XmlElement
            doc = New XmlDocument()
            doc.LoadXml(XMLStr)
            node = doc.GetElementsByTagName(TagName).Item(0)
            node.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return doc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Searches the whole document, not just the root's children, and returns the inner XML of the
    ''' first match. It returns "" when no element has that name.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim doc As XmlDocument, NodeList As XmlNodeList
            doc = New XmlDocument()
            doc.LoadXml(Str)
            NodeList = doc.GetElementsByTagName(TagName)
            If NodeList.Count > 0 Then
                Return NodeList(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

#Region "Returns Menu Path From Page QueryString"

    ''' <summary>
    ''' Positions are 1-based. For "M1|S2|P|R", position 2 gives "S2" and position 5 gives "". The
    ''' array declared with bounds is replaced by the result of Split.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrArray(4) As String
            StrArray = Split(Value, "|")
            If StrArray.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrArray(ForMenuOrScreenOrPathOrRights - 1)
            Else : Return ""
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Passes the session's unique id, the screen id and the key fields to the shared helper and
    ''' returns the string array it produces.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuth(2) As String
            Dim UniqId As String
            UniqId = Session("UNQID")
            StrUnAuth = objUIFunctions.FnGetUnAuthorizedId(UniqId, ScrId, KeyFields)
            Return StrUnAuth
        Catch
            Throw
        End Try
    End Function
End Class
