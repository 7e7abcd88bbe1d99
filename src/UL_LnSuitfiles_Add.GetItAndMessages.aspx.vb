#Region " Namespace Imports "
Imports System
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HTMLControls
Imports OM = OM_LOANS
Imports System.Xml
Imports DAL = DAL_LOANS
#End Region

Partial Public Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page


#Region " Variables Declaration "

    ''' <summary>
    ''' Language key passed to the resource reads that supply extra message text in FnShowMsgPage.
    ''' </summary>
    Private strlang As String
    ''' <summary>
    ''' XML message string with an ERRMSG root element. FnShowMsgPage parses it, may append text to
    ''' its MSGVALUE, embeds it in the FnDispMsg script and keeps it in ViewState for the message
    ''' button handler.
    ''' </summary>
    Private StrRtnErrMsg As String
    ''' <summary>
    ''' Entity values, one Collection per entry, each holding a "NAME" key and an "INNERTEXT" key.
    ''' FnChangeColValues and FnRtnColValue search the array from first to last by name.
    ''' </summary>
    Private ColnEntVar() As Collection
    ''' <summary>
    ''' Sent on as the SCRTYP query value in the redirects from FnGHUToolBarAction, and compared
    ''' with "V" when the message handler undoes a query.
    ''' </summary>
    Dim StrScrType As String
    ''' <summary>
    ''' Chooses whether the redirects carry CHILD=YES. On postbacks Page_Load restores it from
    ''' ViewState.
    ''' </summary>
    Private IsChildPage As Boolean
#End Region

    ''' <summary>
    ''' Pipe-separated menu id, screen id, menu path and access rights, read back by position
    ''' through FnRetPageHdnVal.
    ''' </summary>
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText
    ''' <summary>
    ''' Current toolbar letter. Its trimmed value, not the Action argument, selects the branch in
    ''' FnGHUToolBarAction.
    ''' </summary>
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

#Region "Function to take Get Draft actions"

    ''' <summary>
    ''' Handles the toolbar letters "G", "H" and "U"; any other value does nothing. In view mode
    ''' (operation tag "V") the letter is saved in Session under the screen id plus "CALLED", the
    ''' state is stored and the add page is requested again; the next first load sees that
    ''' one-letter value and replays the action on the viewed record. In other modes the matching
    ''' procedure runs in this request.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            ' All four values come from the hidden field; a part that is missing comes back as "".
            Dim strMenuId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim strScreenId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim strMenuPath As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim strAccessRights As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            If Me.ToolTxt.Value.Trim() = "G" Then
                If blnFrmShowMsg = False Then
                    ' No audit entry is written when the call comes from the message page
                    ' (blnFrmShowMsg True).
                    Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScreenId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' The tag is changed before the store, so the saved collection already carries
                    ' the new letter when the redirected request reloads it.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        ' Passing False lets the current request finish instead of ending it at
                        ' once, so nothing else in this branch depends on the redirect stopping
                        ' execution.
                        Response.Redirect(StrAddPageName + "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' Here the tag is set first so that ProcGetDraftAction sees "G", and the state
                    ' is stored only after the action has changed it.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf Me.ToolTxt.Value.Trim() = "H" Then
                If blnFrmShowMsg = False Then
                    Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScreenId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName + "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf Me.ToolTxt.Value.Trim() = "U" Then
                If blnFrmShowMsg = False Then
                    Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScreenId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName + "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)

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

#Region "Function to assign values to Session if parent GHU item is selected"

    ''' <summary>
    ''' Looks up the uppercased text typed in txtGetIt. A Nothing result puts focus back on the box.
    ''' A result with HasValues -1 hands the target screen its keys through Session and then opens
    ''' or redirects to its page. BtnTriggered = "btnGetIt" tells the next Page_Load to run
    ''' FnGetItAction.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrKeyValGetIt As String = Request.Form("txtGetIt").ToUpper()
            Dim colGetIt As New Collection
            colGetIt = objUIFunctions.FnGetItCommon(StrKeyValGetIt, FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(colGetIt) Then
                Me.SetFocus("txtGetIt")
            Else
                Session("BtnTriggered") = "btnGetIt"
                If (colGetIt("HasValues") = -1) Then
                    Dim StrTemp As String
                    ' The hidden field is overwritten with the target screen's values for the
                    ' hand-over and put back from StrTemp at the end.
                    StrTemp = Me.HdnPageQryStrVal.Value
                    Me.HdnPageQryStrVal.Value = colGetIt("MnuId") + "|"
                    Me.HdnPageQryStrVal.Value += colGetIt("ScreenId") + "|"
                    Me.HdnPageQryStrVal.Value += colGetIt("MenuPath") + "|"
                    Me.HdnPageQryStrVal.Value += colGetIt("AccessRights")
                    ' Acronym, screen type, mode and key fields are joined with StrSeperator. The
                    ' result is longer than one character, so Page_Load's one-letter CALLED check
                    ' does not treat it as a toolbar replay.
                    Session.Item(colGetIt("ScreenId") & "CALLED") = colGetIt("ScrAcronym") + StrSeperator
                    Session.Item(colGetIt("ScreenId") & "CALLED") += colGetIt("ScrType") + StrSeperator
                    Session.Item(colGetIt("ScreenId") & "CALLED") += colGetIt("Mode") + StrSeperator
                    Session.Item(colGetIt("ScreenId") & "CALLED") += colGetIt("KeyFields")
                    ' The mode is also saved as the parent toolbar action that Page_Load reads
                    ' after a return via BtnParent or BtnUp.
                    Session.Item(colGetIt("ScreenId") & "PrntTlBarAXN") = colGetIt("Mode")
                    ' With SplitLength above 1, screen types "EV" and "N" get the PageType value
                    ' registered as a startup script to open a window; "EV" also sets evScrType,
                    ' which Page_Load moves into ViewState. Every other case redirects to
                    ' PageType.
                    If colGetIt("SplitLength") > 1 Then
                        Select Case UCase(colGetIt("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", colGetIt("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", colGetIt("PageType"))
                            Case Else
                                Response.Redirect(colGetIt("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(colGetIt("PageType"), False)
                    End If
                    Me.HdnPageQryStrVal.Value = StrTemp
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to change values in Collection Column Entry Variable"
    ''' <summary>
    ''' Visual Basic Collection items cannot be replaced in place, so INNERTEXT is removed and added
    ''' again under the same key. Every entry whose NAME matches is changed, not just the first.
    ''' With Append the new text goes after the old, so "AB" plus "C" gives "ABC". ColnEntVar must
    ''' already be filled, because UBound needs an array.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim icount, i As Integer
            Dim temp
            icount = UBound(ColnEntVar)
            For i = 0 To icount
                If ColnEntVar(i).Item("NAME") = ItemName Then
                    temp = ColnEntVar(i).Item("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(i).Add(temp + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to Get Value of Variable present in Collection Column Entry Variable"
    ''' <summary>
    ''' Returns the INNERTEXT of the first entry with a matching NAME, or "" when there is no match
    ''' or ColnEntVar is Nothing.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            Dim icount, i As Integer
            If Not IsNothing(ColnEntVar) Then
                icount = UBound(ColnEntVar)
                For i = 0 To icount
                    If ColnEntVar(i).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(i).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to check if msgtype exist in in xml"

    ''' <summary>
    ''' Returns True when the ERRMSG root has at least one direct child with the given name, and
    ''' False otherwise. Callers uppercase both the XML and the name, so "BRExceptions" matches a
    ''' tag written in any case. If there is no ERRMSG root, ERRMSGNode is Nothing and the error is
    ''' rethrown.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim ERRMSGNode As XmlNode
        Dim Msg As XmlNode
        Try
            Dim XDoc As New XmlDocument
            ' With no resolver, external resources named in the XML are not fetched while it
            ' loads.
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            ERRMSGNode = XDoc.SelectSingleNode("ERRMSG")
            Dim errcount As Integer = ERRMSGNode.SelectNodes(MsgType).Count
            If Not errcount <= 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to fetch and assign btntype,DefFocus and Default Action"

    ''' <summary>
    ''' Copies the BTNTYPE, DEFFOCUS and DEFEVENT texts from ERRMSG/MSGBOXSET into the ByRef
    ''' arguments. A missing element makes Item return Nothing, and reading InnerText then raises an
    ''' error that is rethrown.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim ERRMSGNode As XmlNode
        Dim Msg As XmlNode
        Dim MsgType As XmlNode
        Try

            ERRMSGNode = XDoc.SelectSingleNode("ERRMSG")
            Dim MsgBoxSettings As XmlElement = ERRMSGNode.Item("MSGBOXSET")
            StrBtnType = MsgBoxSettings.Item("BTNTYPE").InnerText
            StrDefFocus = MsgBoxSettings.Item("DEFFOCUS").InnerText
            StrDefEvent = MsgBoxSettings.Item("DEFEVENT").InnerText
            MsgBoxSettings = Nothing
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to display the messages"

    ''' <summary>
    ''' Builds the client FnDispMsg call from StrRtnErrMsg. A MSGBOXSET block in the XML wins over
    ''' the defaults chosen per Action. Action "E" with an empty MSGVALUE shows nothing and reloads
    ''' the fields from the dataset. Otherwise "Process" messages after a toolbar action add
    ''' FnAfterTBaction, "Validations" messages restore the earlier toolbar action, and the XML is
    ''' kept in ViewState for btnHdnErrMsg.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XDoc As New XmlDocument
            Dim ERRMSGNode As XmlNode
            Dim Msg As XmlNode
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            ERRMSGNode = XDoc.SelectSingleNode("ERRMSG")
            Dim MsgType As XmlNode
            Dim StrOpenFlag As String
            Dim StrOkCallBack As String
            Dim StrDefEvent As String
            Dim StrDefFocus As String
            Dim StrBtnType As String
            Dim StrRtnVal As String
            Dim StrTBScrType As String
            If ERRMSGNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                ' An action not listed below leaves the button type, focus and default event as
                ' Nothing, which go into the script as empty strings.
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    ' A business-rule exception on "C", "A" or "E" appends the P038 resource text
                    ' to MSGVALUE and asks yes/no with "no" as the default event. "Y" then makes
                    ' btnHdnErrMsg set the override and run the action again.
                    Case "C", "A", "E"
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
                        ' The P039 text goes in StrRtnVal, the last FnDispMsg argument, and is not
                        ' added to the message.
                        If blnHasChildPage = True Then
                            StrRtnVal = objTdll.FNReadResource("P039", strlang, "MSG")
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
            ' "And" does not short-circuit, so MSGVALUE is parsed even when Action is not "E".
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                Dim StrScript As String = ""
                ' The message XML is placed as it is inside a single-quoted JavaScript string.
                StrScript = "<SCRIPT language='javascript'>" & "FnDispMsg('" & StrRtnErrMsg & "','','','" & StrBtnType & "', " & "'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & StrRtnVal & "');"
                If AfterTbAction = True And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) Then
                    ' The screen type comes from ViewState first; otherwise it is "Y" with a child
                    ' page and "N" without one.
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrTBScrType = Me.ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        StrTBScrType = "Y"
                    Else
                        StrTBScrType = "N"
                    End If
                    Me.HdnScrType.Value = Trim(StrTBScrType)

                    StrScript = StrScript + "FnAfterTBaction('" & Trim(StrTBScrType) & "');"
                Else
                    If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) Then
                        ' A validation failure puts the toolbar back to the action saved before
                        ' the failed one.
                        Me.ToolTxt.Value = Me.ViewState("PreTBAction")
                        If Me.ViewState("ScrType") <> Nothing Then
                            StrTBScrType = Me.ViewState("ScrType")
                        ElseIf blnHasChildPage = True Then
                            StrTBScrType = "Y"
                        Else
                            StrTBScrType = "N"
                        End If
                        Me.HdnScrType.Value = Trim(StrTBScrType)

                        StrScript = StrScript + "objTB.Build('" & Trim(StrTBScrType) & "');" + "objTB.fnChangeTBBtn('" & Trim(StrTBScrType) & "');"
                    End If
                End If
                StrScript = StrScript + "</SCRIPT>"
                ' Only one script per key is kept, so a second message in the same request is not
                ' added.
                Me.RegisterStartupScript("ErrorMsg", StrScript)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Sets the first TagName element to the current MSGVALUE content followed by value and returns
    ''' the whole document. The only call here passes MSGVALUE, so the effect is an append. The
    ''' value is set as InnerXml, so markup in it is parsed as XML.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            Dim Element As XmlElement
            Element = CType(XDoc.GetElementsByTagName(TagName).Item(0), XmlElement)
            Element.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            FnSetTagValue = XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Looks at the first element with that name anywhere in the document. InnerXml keeps any child
    ''' markup, and an absent tag gives "".
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            'Returns the Value from the Tag specified for the given string.
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            Dim Element As System.Xml.XmlNodeList
            Element = XDoc.GetElementsByTagName(TagName)
            If Element.Count > 0 Then
                FnGetTagValue = Element.Item(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to get values from the concatenated string value"

    ''' <summary>
    ''' The index is 1-based: for "A|B|C|D", index 2 gives "B" and index 5 gives "" because the
    ''' split has only 4 parts. An empty value gives "" for every index of 1 or more.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrArray(4) As String
            StrArray = Split(Value, "|")
            If StrArray.Length < ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = ""
            Else
                FnRetPageHdnVal = StrArray(ForMenuOrScreenOrPathOrRights - 1)
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Get UnAuthorized ID function for Buisness Messages"
    ''' <summary>
    ''' Passes the Session UNQID (set from the session id in Page_Load) with the screen id and key
    ''' fields, and returns the array that objUIFunctions produces.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim UnAuthIds(2) As String
            Dim UnqId As String = Session("UNQID")
            UnAuthIds = objUIFunctions.FnGetUnAuthorizedId(UnqId, ScrId, KeyFields)
            Return UnAuthIds
        Catch
            Throw
        End Try
    End Function
#End Region


End Class
