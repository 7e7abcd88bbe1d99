#Region "Imports..."

Imports System.Xml
Imports System.Data
Imports System.IO
Imports System.Collections.Generic
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports OM_LOANS
Imports WELNONOFRW.FRW
#End Region
#Region "Class..."

Partial Public Class UL_ColtRltDetls_View
    Inherits System.Web.UI.Page

#Region "Page controls"
#End Region

#Region "Page variables"
#End Region

#Region "FnGetItCommon"

    'Defining new Collection for Holding Values Entered

#End Region

#Region "IsChildPage, blnHasChildPage"
#End Region

#Region "FnGHUToolBarAction"
    ''' <summary>
    ''' Only the trimmed ToolTxt value picks the branch: "G" (draft), "H" (history) and "U"
    ''' (unauthorised) are handled, and any other value leaves the method with no effect. Each
    ''' branch logs an audit row unless blnFrmShowMsg is True. It then either sends the user to
    ''' StrAddPageName, when evOprtnTag is still "V", or runs the matching action on this page. In
    ''' both cases it stores the event collection and dataset before the next page or postback reads
    ''' them.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Dim StrPgLvlMnuId As String
        Dim StrPgLvlScrId As String, StrPgLvlMnuPath As String, StrPgLvlAccrForMnu As String

        Try
            ' All four values are positional fields of the pipe-separated HdnPageQryStrVal; a
            ' position the string does not reach comes back as "".
            StrPgLvlMnuId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrPgLvlScrId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrPgLvlMnuPath = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrPgLvlAccrForMnu = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            If ToolTxt.Value.Trim() = "G" Then
                ' A True blnFrmShowMsg skips only the audit insert. The session lookup, tag change
                ' and redirect still run. The audit row carries the session's unique id and user
                ' id, the menu id and today's date in Global_asax.DateFormat.
                If Not blnFrmShowMsg Then

                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                            "Screen", _
                                                            Session("evUsrId"), _
                                                            FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), _
                                                            Format(Now.Date, Global_asax.DateFormat), _
                                                            "GetDraft")
                End If
                'CHECK THAT THE SCREEN IS LOADED FROM SCREEN OR AS A CHILD PAGE
                If FnRtnColValue("evOprtnTag") = "V" Then
                    'MAINTAIN THAT GET DRAFT WAS CALLED
                    Session.Add(StrPgLvlScrId & "CALLED", "G")
                    ' The tag is switched from "V" to "G" before AsgnEntColintoStorage, so the
                    ' collection stored next carries "G" rather than "V".
                    FnChangeColValues("evOprtnTag", "G")
                    'ASSIGN THE EVENT COLLECTION TO INNER STORAGE VARIABLE.SO THAT TO PASS IT TO MIDDLE TIER
                    AsgnEntColintoStorage()
                    'ASSIGN THE DATASET TO SESSION VARIABLE
                    AsgnDsfldsintoSession()
                    ' Both redirects pass False, so the response is not ended at once. The
                    ' remaining lines still run, and no ThreadAbortException is raised. A child
                    ' page adds CHILD=YES to the query string, for example
                    ' "?ACR=RW&MID=M1&SCR=S1&MPT=P&CHILD=YES".
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrPgLvlAccrForMnu & "&MID=" & StrPgLvlMnuId & "&SCR=" & StrPgLvlScrId & "&MPT=" & StrPgLvlMnuPath & "&CHILD=YES", False)
                    Else
                        'RESPONSE TO OLD PAGE
                        Response.Redirect(StrAddPageName & "?ACR=" & StrPgLvlAccrForMnu & "&MID=" & StrPgLvlMnuId & "&SCR=" & StrPgLvlScrId & "&MPT=" & StrPgLvlMnuPath, False)
                    End If
                Else
                    ' When evOprtnTag is not "V", there is no redirect. The draft is fetched on
                    ' this page, and only then are the collection and dataset stored, so they hold
                    ' the fetched state.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    'ASSIGN THE EVENT COLLECTION TO INNER STORAGE VARIABLE.SO THAT TO PASS IT TO MIDDLE TIER
                    AsgnEntColintoStorage()
                    'ASSIGN THE DATASET TO SESSION VARIABLE
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "H" Then
                ' Same audit rule as the draft branch, logged as "History".
                If Not blnFrmShowMsg Then

                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                             "Screen", _
                                                             Session("evUsrId"), _
                                                             FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), _
                                                             Format(Now.Date, Global_asax.DateFormat), _
                                                             "History")
                End If
                'CHECK THAT THE SCREEN IS LOADED FROM SCREEN OR AS A CHILD PAGE
                If FnRtnColValue("evOprtnTag") = "V" Then
                    'MAINTAIN THAT HISTORY WAS CALLED
                    Session.Add(StrPgLvlScrId & "CALLED", "H")
                    ' History follows the draft flow, with "H" recorded in the session and in
                    ' evOprtnTag.
                    FnChangeColValues("evOprtnTag", "H")
                    'ASSIGN THE EVENT COLLECTION TO INNER STORAGE VARIABLE.SO THAT TO PASS IT TO MIDDLE TIER
                    AsgnEntColintoStorage()
                    'ASSIGN THE DATASET TO SESSION VARIABLE
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrPgLvlAccrForMnu & "&MID=" & StrPgLvlMnuId & "&SCR=" & StrPgLvlScrId & "&MPT=" & StrPgLvlMnuPath & "&CHILD=YES", False)
                    Else
                        'RESPONSE TO OLD PAGE
                        Response.Redirect(StrAddPageName & "?ACR=" & StrPgLvlAccrForMnu & "&MID=" & StrPgLvlMnuId & "&SCR=" & StrPgLvlScrId & "&MPT=" & StrPgLvlMnuPath, False)
                    End If
                Else
                    ' History is loaded on this page by ProcGetHistoryAction before the collection
                    ' and dataset are stored.
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    'ASSIGN THE EVENT COLLECTION TO INNER STORAGE VARIABLE.SO THAT TO PASS IT TO MIDDLE TIER
                    AsgnEntColintoStorage()
                    'ASSIGN THE DATASET TO SESSION VARIABLE
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "U" Then
                ' Same audit rule, logged as "GetUnauthorised".
                If Not blnFrmShowMsg Then

                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                             "Screen", _
                                                             Session("evUsrId"), _
                                                             FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), _
                                                             Format(Now.Date, Global_asax.DateFormat), _
                                                             "GetUnauthorised")
                End If
                'CHECK THAT THE SCREEN IS LOADED FROM SCREEN OR AS A CHILD PAGE
                If FnRtnColValue("evOprtnTag") = "V" Then
                    'MAINTAIN THAT GET UNAUTHORIZED WAS CALLED
                    Session.Add(StrPgLvlScrId & "CALLED", "U")
                    ' Unauthorised follows the draft flow, with "U" as the recorded action and
                    ' tag.
                    FnChangeColValues("evOprtnTag", "U")
                    'ASSIGN THE EVENT COLLECTION TO INNER STORAGE VARIABLE.SO THAT TO PASS IT TO MIDDLE TIER
                    AsgnEntColintoStorage()
                    'ASSIGN THE DATASET TO SESSION VARIABLE
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrPgLvlAccrForMnu & "&MID=" & StrPgLvlMnuId & "&SCR=" & StrPgLvlScrId & "&MPT=" & StrPgLvlMnuPath & "&CHILD=YES", False)
                    Else
                        'RESPONSE TO OLD PAGE
                        Response.Redirect(StrAddPageName & "?ACR=" & StrPgLvlAccrForMnu & "&MID=" & StrPgLvlMnuId & "&SCR=" & StrPgLvlScrId & "&MPT=" & StrPgLvlMnuPath, False)
                    End If
                Else
                    ' Unauthorised records are loaded here by ProcGetUnauthorised, and then the
                    ' state is stored.
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    'ASSIGN THE EVENT COLLECTION TO INNER STORAGE VARIABLE.SO THAT TO PASS IT TO MIDDLE TIER
                    AsgnEntColintoStorage()
                    'ASSIGN THE DATASET TO SESSION VARIABLE
                    AsgnDsfldsintoSession()
                End If
            End If
        Catch
            ' A bare Throw rethrows the original exception with its stack trace intact.
            Throw
        End Try
    End Function
#End Region


#Region "FnChangeColValues"

    ''' <summary>
    ''' Walks every element of ColnEntVar, each a Collection keyed "NAME" and "INNERTEXT". It
    ''' updates every element whose NAME equals ItemName, not only the first. A name with no match
    ''' leaves the array unchanged. With Append True, the new text is added after the old one: "AB"
    ''' with ItemValue "C" becomes "ABC".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim j As Integer
            Dim i As Integer
            Dim temp_VarName As Object
            j = UBound(Me.ColnEntVar)
            For i = 0 To j
                If Me.ColnEntVar(i).Item("NAME") = ItemName Then
                    temp_VarName = Me.ColnEntVar(i).Item("INNERTEXT")
                    ' A VB Collection item cannot be reassigned through its key. The old value is
                    ' therefore removed and a new one added under the same "INNERTEXT" key, and
                    ' lookups by key keep working.
                    Me.ColnEntVar(i).Remove("INNERTEXT")

                    If Append Then
                        Me.ColnEntVar(i).Add(temp_VarName + ItemValue, "INNERTEXT")
                    Else
                        Me.ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnRtnColValue"
    'METHOD BEGIN :FnRtnColValue
    'Comments      :Retuns the value of the item from the hidden variable

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            ' Starting from "" makes a name that matches no element return an empty string. Where
            ' several elements share a name, only the first match is returned, because of Exit
            ' For.
            FnRtnColValue = ""
            Dim j As Integer
            Dim i As Integer
            j = UBound(Me.ColnEntVar)
            For i = 0 To j
                If Me.ColnEntVar(i).Item("NAME") = ItemName Then
                    FnRtnColValue = Me.ColnEntVar(i).Item("INNERTEXT")
                    Exit For
                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnGetIt"
    ''' <summary>
    ''' Resolves the upper-cased code typed in txtGetIt through objUIFunctions.FnGetItCommon, using
    ''' the current screen id, user id and job role. It then opens the resolved page.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrGetItVal As String 'to carry txtGetIt value
            Dim ColGetIt As Collection 'collection to be return by the objUIFunctions.FnGetItCommon Function
            Dim temp_StrPgLvlMnuId As String 'Stores the value of Page level HdnPageQryStrVal

            StrGetItVal = Request.Form("txtGetIt").ToUpper

            'FnGetItCommon Function returns a collection containing the Page to which it is referring to
            ColGetIt = New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(StrGetItVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))


            ' Nothing means the code did not resolve; focus goes back to txtGetIt and nothing else
            ' changes.
            If IsNothing(ColGetIt) Then
                SetFocus("txtGetIt")
                Exit Function
            Else
                Session("BtnTriggered") = "btnGetIt"
                ' The comparison with -1 matches a stored -1 or a Boolean True, since VB converts
                ' True to -1. Any other value skips the navigation but keeps BtnTriggered set.
                If ColGetIt("HasValues") = -1 Then 'collection Holds the Screen
                    temp_StrPgLvlMnuId = HdnPageQryStrVal.Value
                    'Modify the HdnPageQryStrVal hidden variable to hold the MnuId and screen id to which the page is referring to

                    'Storing pipe seperated values for Mu no,Sc Id,path,access

                    HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                    ' The rebuilt value keeps the MID|SCR|MPT|ACR order that FnRetPageHdnVal reads
                    ' by position, for example "M1|S1|Path|RW".
                    HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                    HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                    HdnPageQryStrVal.Value += ColGetIt("AccessRights")

                    ' The target screen's "CALLED" session entry holds acronym, type, mode and key
                    ' fields joined by StrSeperator. This is richer than the single letter
                    ' FnGHUToolBarAction stores under the same key pattern.
                    Session.Item(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                    Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("ScrType") + StrSeperator
                    Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("Mode") + StrSeperator
                    Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields")

                    Session(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")

                    ' With SplitLength above 1, types "EV" and "N" are opened through a startup
                    ' script, and only "EV" also sets evScrType. Every other type, and any
                    ' SplitLength of 1 or less, redirects instead.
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
                    ' The original value is put back, so this page's hidden field keeps its own
                    ' menu and screen once the target has been opened or redirected to.
                    HdnPageQryStrVal.Value = temp_StrPgLvlMnuId
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region


#Region "FnIsMsgTypeExist"
    ''' <summary>
    ''' Returns True when the root ERRMSG element has at least one direct child element named
    ''' MsgType. It returns False otherwise, because the function's default value is never
    ''' overwritten. If the root is not named ERRMSG, XNode is Nothing and counting its nodes
    ''' throws.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim Rtn_NodeLst As Integer
        Dim XDoc As System.Xml.XmlDocument
        Dim XNode As XmlNode

        Try
            XDoc = New System.Xml.XmlDocument
            ' With XmlResolver set to Nothing, no external DTD or entity is fetched while the
            ' message XML is loaded.
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            XNode = XDoc.SelectSingleNode("ERRMSG")

            Rtn_NodeLst = XNode.SelectNodes(MsgType).Count

            If Rtn_NodeLst > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnMsgBoxSettings"
    ''' <summary>
    ''' Copies the inner text of BTNTYPE, DEFFOCUS and DEFEVENT under ERRMSG/MSGBOXSET into the
    ''' three ByRef strings. FnShowMsgPage calls it only after checking that MSGBOXSET exists. A
    ''' missing child element still throws.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)

        Try

            Dim XMsgBoxSet As System.Xml.XmlElement
            XMsgBoxSet = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XMsgBoxSet.Item("BTNTYPE").InnerText
            StrDefFocus = XMsgBoxSet.Item("DEFFOCUS").InnerText
            StrDefEvent = XMsgBoxSet.Item("DEFEVENT").InnerText
            XMsgBoxSet = Nothing
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnShowMsgPage"
    ''' <summary>
    ''' Turns the XML in StrRtnErrMsg into a client-side FnDispMsg call. Button, focus and default
    ''' event come from MSGBOXSET when the message has one; otherwise Action decides them. Process
    ''' and Validations messages append toolbar script. The final message is kept in ViewState.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)

        Dim strScript As String, StrBtnType As String, StrDefFocus As String, StrDefEvent As String, StrScrType As String

        Try
            Dim XDoc As System.Xml.XmlDocument

            Dim XNde As XmlNode
            XDoc = New System.Xml.XmlDocument
            XDoc.XmlResolver = Nothing

            XDoc.LoadXml(Me.StrRtnErrMsg)
            XNde = XDoc.SelectSingleNode("ERRMSG")

            If XNde.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' An Action outside both lists leaves the three strings Nothing.
                    ' JavaScriptStringEncode turns them into empty strings in the script.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "E", "PB", "Z"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A"
                        ' For "C" and "A", a BRExceptions message becomes a yes/no question, with
                        ' focus on yes and no as the default event. For example, MSGVALUE "Limit
                        ' exceeded." becomes "Limit exceeded. Do You Want to Continue? ".
                        If FnIsMsgTypeExist(StrRtnErrMsg, "BRExceptions") Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If

            ' VB's And does not short-circuit, so MSGVALUE is parsed for every action. Only "E"
            ' with an empty MSGVALUE skips the message and calls FnRetriveFromDs instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' Each value is JavaScript-encoded, so quotes or line breaks in the XML cannot end
                ' the single-quoted literals early.
                strScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & HttpUtility.JavaScriptStringEncode(StrDefEvent) & "');"
                ' After a toolbar action that produced a Process message, the screen type is taken
                ' from ViewState. If none is stored, it is "Y" when the page has a child page and
                ' "N" otherwise. That value goes to HdnScrType and to FnAfterTBaction.
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, "Process") Then
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    strScript = strScript & "FnAfterTBaction('" & HttpUtility.JavaScriptStringEncode(Trim(StrScrType)) & "');"
                Else
                    ' A Validations message restores ToolTxt to the action saved as PreTBAction.
                    ' It also rebuilds the client toolbar for the same screen type, so the toolbar
                    ' shows its state from before the failed action.
                    If FnIsMsgTypeExist(StrRtnErrMsg, "Validations") Then
                        ToolTxt.Value = Me.ViewState("PreTBAction")
                        If Me.ViewState("ScrType") <> Nothing Then
                            StrScrType = Me.ViewState("ScrType")
                        Else
                            If blnHasChildPage Then
                                StrScrType = "Y"
                            Else
                                StrScrType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(StrScrType)
                        strScript = strScript & "objTB.Build('" & HttpUtility.JavaScriptStringEncode(Trim(StrScrType)) & "');objTB.fnChangeTBBtn('" & HttpUtility.JavaScriptStringEncode(Trim(StrScrType)) & "');"
                    End If
                End If
                strScript = strScript & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", strScript)
                ' Saving the final text, including any appended question, in ViewState keeps it
                ' available on the next postback.
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnSetTagValue"
    ''' <summary>
    ''' Replaces the inner XML of the first element named TagName with the current MSGVALUE content
    ''' followed by value, then returns the whole document as a string. Because InnerXml is parsed
    ''' as markup, value must be well-formed XML text. A TagName absent from the document leaves
    ''' elem as Nothing and throws.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String

        Dim XDoc As XmlDocument
        Dim elem As XmlElement

        Try

            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            elem = XDoc.GetElementsByTagName(TagName).Item(0)
            elem.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            FnSetTagValue = XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnGetTagValue"
    ''' <summary>
    ''' Returns the inner XML of the first element with that name anywhere in the document, so child
    ''' markup is kept as text. For example,
    ''' "&lt;ERRMSG&gt;&lt;MSGVALUE&gt;Saved&lt;/MSGVALUE&gt;&lt;/ERRMSG&gt;" with MSGVALUE gives
    ''' "Saved". A missing tag gives "".
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XDoc As XmlDocument
        Dim XnList As XmlNodeList

        Try
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            XnList = XDoc.GetElementsByTagName(TagName)
            If XnList.Count > 0 Then
                FnGetTagValue = XnList(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnRetPageHdnVal"
    ''' <summary>
    ''' Positions are 1-based. Splitting "M1|S1|P|RW" and asking for position 2 returns "S1". Asking
    ''' "M1|S1" for position 4 returns "", because the array has only two parts. An empty Value
    ''' splits into one empty part, so every position yields "".
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim StrPrPg() As String = New String(4) {}
        Try
            StrPrPg = Split(Value, "|")
            If Not StrPrPg.Length < ForMenuOrScreenOrPathOrRights Then
                Return (StrPrPg(ForMenuOrScreenOrPathOrRights - 1))
            Else
                Return ("")
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnGetUnAuthorizedId"
    ''' <summary>
    ''' Passes the session's UNQID with the screen id and key fields to
    ''' objUIFunctions.FnGetUnAuthorizedId, and hands back the array it returns.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Dim StrArrGetAudData(2) As String
        Try
            Dim ItemValue As String
            ItemValue = Session("UNQID")

            StrArrGetAudData = objUIFunctions.FnGetUnAuthorizedId(ItemValue, ScrId, KeyFields)
            Return (StrArrGetAudData)

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnInitScrSessions"
    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal one field at a time. A non-empty query string value wins;
    ''' otherwise the same position of the previous hidden value is kept. For example, a query with
    ''' only MID=7 over "1|S1|P|RW" gives "7|S1|P|RW".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim StrPrPg As String

            StrPrPg = HdnPageQryStrVal.Value

            ' In a VB string comparison, a missing query key (Nothing) equals "", so absent and
            ' empty parameters both fall back to the old value.
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPrPg, FnPageQryStrVal.MID) + "|"
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPrPg, FnPageQryStrVal.SCR) + "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPrPg, FnPageQryStrVal.MPT) + "|"
            End If

            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPrPg, FnPageQryStrVal.ACR)
            End If
            'Storing pipe seperated values for Mu no,Sc Id,path,access
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then
                ' HdnStrTag is overwritten only when the access-rights part is non-empty, so an
                ' empty ACR keeps its earlier value.
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnRtnBlnValue"
    ''' <summary>
    ''' Reads Checked through late binding, so any control exposing Checked works. It returns "Y"
    ''' when checked and "N" otherwise. An object without Checked fails at run time, not at compile
    ''' time.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                FnRtnBlnValue = "Y"
            Else
                FnRtnBlnValue = "N"
            End If
        Catch
            Throw
        End Try

    End Function
#End Region

End Class
#End Region
