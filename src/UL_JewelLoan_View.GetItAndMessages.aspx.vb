Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Web
Imports System.Data.SqlClient
Imports System.Web.Services
Imports ClosedXML.Excel
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Web.SessionState

Partial Public Class UL_JewelLoan_View
    Inherits System.Web.UI.Page

#Region "Variables"
#End Region

#Region " ButtonBarRegion "

    ''' <summary>
    ''' Runs the Get Draft (G), History (H) or Get Unauthorised (U) toolbar action chosen by the
    ''' trimmed ToolTxt value, not by the Action argument. If the screen is in view mode (evOprtnTag
    ''' "V"), it records the requested mode, saves page state and redirects to StrAddPageName.
    ''' Otherwise it runs the matching action on this page. blnFrmShowMsg skips the audit entry when
    ''' the call comes from the message flow.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId, StrScrId, StrScrPath, StrAcRigts As String
            ' Each value is read by position from the pipe-delimited hidden field, the same layout
            ' FnGetIt writes: menu id, screen id, menu path, access rights.
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrScrPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAcRigts = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            If ToolTxt.Value.Trim = "G" Then
                ' The audit row is keyed by the session unique id and the user id, with today's
                ' date formatted by the application-wide date format.
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' The screen id plus "CALLED" session key holds the mode the target page opens
                    ' in. FnGetIt writes a longer, separator-joined value under the same key
                    ' pattern.
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' Entity values and dataset fields are saved to storage and session before the
                    ' redirect, so the values survive the page change.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        ' The query string rebuilds the same four values plus the screen type.
                        ' Child pages also get CHILD=YES.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcRigts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrScrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        ' Passing False to Redirect does not end the request, so execution returns
                        ' here and leaves the method normally.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcRigts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrScrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' The operation tag is switched before the action runs, so the collection
                    ' already holds the new mode when it is stored again afterwards.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcRigts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrScrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcRigts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrScrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcRigts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrScrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcRigts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrScrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            End If
        Catch
            ' A bare Throw rethrows the original exception with its stack trace intact.
            Throw
        End Try
    End Function
#End Region

#Region " Get it Region "
    ''' <summary>
    ''' Handles the Get It box. The uppercased text, current screen, user and job role are resolved
    ''' by FnGetItCommon into target-screen details. The method then either opens that screen in a
    ''' new window through a startup script or redirects to it. A Nothing result means nothing was
    ''' resolved, so focus returns to the box.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrInnerText As String = Request.Form("txtGetIt").ToUpper
            Dim DsMenuDetails As New Collection

            DsMenuDetails = objUIFunctions.FnGetItCommon(StrInnerText, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(DsMenuDetails) Then SetFocus("txtGetIt") : Exit Function
            ''-----Fix for moving the page on clicking getit
            Session("BtnTriggered") = "btnGetIt"
            ' -1 is the integer value of VB True, so this branch runs only when the lookup reports
            ' values.
            If DsMenuDetails("HasValues") = -1 Then
                ' The current hidden value is kept so it can be put back once navigation has been
                ' set up.
                Dim strOldValue As String = HdnPageQryStrVal.Value
                ' Builds the hidden value in the pipe order FnRetPageHdnVal reads, e.g.
                ' "M1|S2|path|rights", so that position 2 gives "S2".
                HdnPageQryStrVal.Value = DsMenuDetails("MnuId") + "|"
                HdnPageQryStrVal.Value += DsMenuDetails("ScreenId") + "|"
                HdnPageQryStrVal.Value += DsMenuDetails("MenuPath") + "|"
                HdnPageQryStrVal.Value += DsMenuDetails("AccessRights")

                ' The target screen's CALLED entry becomes acronym, screen type, mode and key
                ' fields joined by StrSeperator. The mode is also stored on its own under
                ' PrntTlBarAXN.
                Session.Item(DsMenuDetails("ScreenId") & "CALLED") = DsMenuDetails("ScrAcronym") + StrSeperator
                Session.Item(DsMenuDetails("ScreenId") & "CALLED") += DsMenuDetails("ScrType") + StrSeperator
                Session.Item(DsMenuDetails("ScreenId") & "CALLED") += DsMenuDetails("Mode") + StrSeperator
                Session.Item(DsMenuDetails("ScreenId") & "CALLED") += DsMenuDetails("KeyFields")
                Session.Item(DsMenuDetails("ScreenId") & "PrntTlBarAXN") = DsMenuDetails("Mode")

                ' Only when SplitLength exceeds 1 does the screen type decide between a new window
                ' and a redirect; otherwise the page always redirects.
                If DsMenuDetails("SplitLength") > 1 Then
                    Select Case UCase(DsMenuDetails("ScrType"))
                        Case "EV"
                            ' EV screens also mark the session screen type as EV before the window
                            ' script is registered.
                            Session.Item("evScrType") = "EV"
                            ' PageType is emitted as the startup script body under the key
                            ' "OpenNewWindow".
                            RegisterStartupScript("OpenNewWindow", DsMenuDetails("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", DsMenuDetails("PageType"))
                        Case Else
                            Response.Redirect(DsMenuDetails("PageType"), False)
                    End Select
                Else
                    Response.Redirect(DsMenuDetails("PageType"), False)
                End If
                ' The original hidden value is restored because the current page keeps rendering
                ' after a non-ending redirect or a window-open script.
                HdnPageQryStrVal.Value = strOldValue
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "CollectionFunctions"

    ''' <summary>
    ''' Sets the INNERTEXT of every ColnEntVar entry whose NAME matches, not just the first one.
    ''' With Append the new text is added after the old, e.g. "AB" + "C" gives "ABC". ColnEntVar
    ''' must already be assigned, because UBound is applied without a Nothing check.
    ''' </summary>
    Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim Cnt As Integer
            Dim LastValue
EntHere:    For Cnt = 0 To UBound(ColnEntVar)
                If ColnEntVar(Cnt)("NAME") = ItemName Then
                    LastValue = ColnEntVar(Cnt)("INNERTEXT")
                    ' A Collection item cannot be replaced in place, so the old value is removed
                    ' and re-added under the same key. Keyed reads are unaffected by its new
                    ' position.
                    ColnEntVar(Cnt).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(Cnt).Add(LastValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(Cnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns an empty string when
    ''' nothing matches or when ColnEntVar is Nothing.
    ''' </summary>
    Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            Dim Cnt As Integer
EntHere:    If Not IsNothing(ColnEntVar) Then
                For Cnt = 0 To UBound(ColnEntVar)
                    If ColnEntVar(Cnt)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(Cnt)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Utility Functions"

    ''' <summary>
    ''' Counts children named MsgType directly under the ERRMSG root and returns True if there is at
    ''' least one. If none are found it returns the Boolean default, False. Callers uppercase both
    ''' the XML and the name before calling. A document without an ERRMSG root fails on SelectNodes,
    ''' and that error is rethrown.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As New XmlDocument
            ' Clearing the resolver stops the parser from fetching external resources that the XML
            ' references.
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            Dim XNoMsgBox As XmlNode
            Dim NodeMsgValue As Integer
            XNoMsgBox = XDoc.SelectSingleNode("ERRMSG")
            NodeMsgValue = XNoMsgBox.SelectNodes(MsgType).Count
            If NodeMsgValue > 0 Then Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the button type, default focus and default event from ERRMSG/MSGBOXSET into the ByRef
    ''' arguments. All three child elements must exist.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim objXE As XmlElement
            objXE = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = objXE("BTNTYPE").InnerText
            StrDefFocus = objXE("DEFFOCUS").InnerText
            StrDefEvent = objXE("DEFEVENT").InnerText
            objXE = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns the XML in StrRtnErrMsg into a client FnDispMsg call. Button settings come from
    ''' MSGBOXSET when present, otherwise from the action code. The method then adds toolbar
    ''' follow-up script for process or validation messages, registers the script and keeps the
    ''' message in ViewState.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrRtnScript As String
            Dim StrConfirmMsg As String
            Dim StrBtnType, StrDefFocus, StrDefEvent As String
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            Dim XNode As XmlNode
            XNode = XDoc.SelectSingleNode("ERRMSG")
            ' An explicit MSGBOXSET in the message takes precedence over every action-based
            ' default below.
            If XNode.SelectNodes("MSGBOXSET").Count > 0 Then
                Call FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' For C, A and E, a BRExceptions entry makes the dialog yes/no, with focus
                        ' on yes and no as the default event. Resource P038 text is appended to
                        ' the message value first.
                        If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                    Case "CN"
                        ' CN asks for confirmation only when the page has a child page. The P039
                        ' resource text becomes the confirm argument of FnDispMsg.
                        If blnHasChildPage Then
                            StrConfirmMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                End Select
            End If

            ' An E action with an empty message value shows no dialog and reloads data through
            ' FnRetriveFromDs instead. And does not short-circuit, so the tag is read for every
            ' action.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                Call FnRetriveFromDs()
                Exit Function
            Else
                ' Both texts are JavaScript-encoded so quotes in them cannot break the
                ' single-quoted literals. An action matching no case leaves the button settings as
                ' Nothing, which concatenate as empty text.
                StrRtnScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrConfirmMsg) & "');"
            End If

            ' A process message after a toolbar action and a validation message are exclusive
            ' here. The validation branch is checked only when the first condition fails.
            If AfterTbAction = True And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) Then

                Dim StrCurScrType As String
                ' With no screen type in ViewState, "Y" is used when the page has a child page and
                ' "N" when it does not.
                If Me.ViewState("ScrType") <> Nothing Then
                    StrCurScrType = Me.ViewState("ScrType")
                Else
                    If blnHasChildPage = True Then
                        StrCurScrType = "Y"
                    Else
                        StrCurScrType = "N"
                    End If
                End If

                HdnScrType.Value = Trim(StrCurScrType)

                StrRtnScript += "FnAfterTBaction('" & Trim(StrCurScrType) & "');"
            ElseIf FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) Then
                ' On validation messages, ToolTxt is reset to the toolbar action saved before this
                ' one, and the toolbar is rebuilt client-side for that screen type.
                ToolTxt.Value = Me.ViewState("PreTBAction")

                Dim StrCurScrType As String
                If Me.ViewState("ScrType") <> Nothing Then
                    StrCurScrType = Me.ViewState("ScrType")
                Else
                    If blnHasChildPage = True Then
                        StrCurScrType = "Y"
                    Else
                        StrCurScrType = "N"
                    End If
                End If

                HdnScrType.Value = Trim(StrCurScrType)


                StrRtnScript += "objTB.Build('" & Trim(StrCurScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrCurScrType) & "');"
            End If
            StrRtnScript += "</SCRIPT>"
            ' The script is registered under the key "ErrorMsg"; a second registration with that
            ' key in the same request is ignored.
            RegisterStartupScript("ErrorMsg", StrRtnScript)
            Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Despite its name, this function appends. The first TagName element gets the current MSGVALUE
    ''' content plus value, e.g. "Err." + "X" gives "Err.X", and the whole document is returned. The
    ''' prefix is always read from MSGVALUE whatever TagName is. Value is assigned as inner XML, so
    ''' it must be well-formed markup. A missing tag leaves a Nothing element and fails.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim Xdoc As New XmlDocument
            Xdoc.XmlResolver = Nothing
            Xdoc.LoadXml(XMLStr)
            Dim XTagNewVal As XmlElement
            XTagNewVal = Xdoc.GetElementsByTagName(TagName).Item(0)
            XTagNewVal.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            FnSetTagValue = Xdoc.InnerXml
            Xdoc = Nothing
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the inner XML of the first element with the given name anywhere in the document, or
    ''' an empty string when there is none.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim Xdoc As New XmlDocument
            Xdoc.XmlResolver = Nothing
            Xdoc.LoadXml(Str)
            Dim XTagNewVal As XmlNodeList
            XTagNewVal = Xdoc.GetElementsByTagName(TagName)
            If XTagNewVal.Count > 0 Then FnGetTagValue = XTagNewVal(0).InnerXml Else FnGetTagValue = ""
            Xdoc = Nothing
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the 1-based field at the given position of a pipe-delimited string, e.g. "M1|S2|P|R"
    ''' at position 2 gives "S2". A position beyond the field count, such as 5 here, returns an
    ''' empty string. The preset array is replaced by the Split result.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrSplit(4) As String

            StrSplit = Split(Value, "|")
            If StrSplit.Length < ForMenuOrScreenOrPathOrRights Then
                Return ""
            Else
                Return StrSplit(ForMenuOrScreenOrPathOrRights - 1)
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Passes the session unique id, screen id and key fields to the shared UI helper and returns
    ''' the array it gives back, which replaces the preset three-element array.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim Values(2) As String
            Dim UnQid As String = Session("UNQID")
            Values = objUIFunctions.FnGetUnAuthorizedId(UnQid, ScrId, KeyFields)
            Return Values
        Catch
            Throw
        End Try
    End Function
#End Region


End Class
