' Drives the page's Get Draft (G), History (H) and Get Unauthorised (U) toolbar actions, the GetIt
' jump to another screen, and the display of server messages. Screen identity travels in the
' pipe-delimited hidden field HdnPageQryStrVal, read with FnRetPageHdnVal. The current operation
' lives in the evOprtnTag entry of the ColnEntVar entity collection, read and written through
' FnRtnColValue and FnChangeColValues. Messages arrive as ERRMSG XML in StrRtnErrMsg:
' FnShowMsgPage picks button settings, inspecting and editing that XML through FnIsMsgTypeExist,
' FnGetTagValue and FnSetTagValue, then registers a client script that calls FnDispMsg. Navigation
' uses Response.Redirect with endResponse False, so code after each redirect still runs.
Imports System.Xml
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTAuditTrail


Partial Public Class UL_JewelLoan_Add
    Inherits System.Web.UI.Page
#Region " Web Form Designer Generated Code "

#End Region

#Region " Function To Perform Action for Toolbar events "
    ''' <summary>
    ''' Dispatches on ToolTxt, not on the Action argument. For each of G, H and U it writes an audit
    ''' entry unless called from the message flow (blnFrmShowMsg True), then either leaves view mode
    ''' by reloading the page or runs the action in place.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Dim StrMnuId As String
        Try
            ' The query-string parts are read once from the hidden field so they can be sent again
            ' on the redirect URL.
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim StrMptId As String
            StrMptId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim StrAcr As String
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Select Case ToolTxt.Value.Trim
                Case "G"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    ' From view mode ("V") the page is reloaded at StrAddPageName. The session
                    ' entry keyed by screen id plus "CALLED" records which action the reloaded
                    ' page should run, and entity and dataset state is saved before the round trip
                    ' so it survives it.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' The CHILD=YES suffix keeps child-page status across the reload.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the tag is set before ProcGetDraftAction runs, and
                        ' state is saved afterwards so the fetched draft is what gets stored.
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "H"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    ' Same pattern as the draft case: redirect from view mode, otherwise fetch
                    ' history in place.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    ' Same pattern again, for unauthorised records.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U")
                        ProcGetUnauthorised()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
            End Select

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region


#Region " Function To Perform GetIt Action "
    ''' <summary>
    ''' Looks up the upper-cased code typed in txtGetIt for the current user and job role. Nothing
    ''' back from FnGetItCommon means there is no target, so focus returns to the box and nothing
    ''' else changes.
    ''' </summary>
    Private Function FnGetIt()
        Dim strGetIt As String
        Dim ColScreenDetails As Collection
        Try
            strGetIt = Request.Form("txtGetIt").ToUpper
            ColScreenDetails = New Collection

            ColScreenDetails = objUIFunctions.FnGetItCommon(strGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), CType(Session("evUsrId"), String), CType(Session("evJobRole"), String))
            If IsNothing(ColScreenDetails) = True Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            ' -1 is the numeric form of Boolean True in VB.
            If ColScreenDetails("HasValues") = -1 Then
                Dim strPreviousScreenVal As String
                ' The hidden field is pointed at the target screen (menu, screen, path, rights)
                ' only for the duration of this block and restored at its end. The redirects pass
                ' False for endResponse, so the restore runs on every path.
                strPreviousScreenVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColScreenDetails("MnuId") + "|"
                HdnPageQryStrVal.Value += ColScreenDetails("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColScreenDetails("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColScreenDetails("AccessRights")
                ' The target screen's CALLED entry joins acronym, screen type, mode and key fields
                ' with StrSeperator, and PrntTlBarAXN records the mode on its own.
                Session.Item(ColScreenDetails("ScreenId") & "CALLED") = ColScreenDetails("ScrAcronym") + StrSeperator
                Session.Item(ColScreenDetails("ScreenId") & "CALLED") += ColScreenDetails("ScrType") + StrSeperator
                Session.Item(ColScreenDetails("ScreenId") & "CALLED") += ColScreenDetails("Mode") + StrSeperator
                Session.Item(ColScreenDetails("ScreenId") & "CALLED") += ColScreenDetails("KeyFields")
                Session.Item(ColScreenDetails("ScreenId") & "PrntTlBarAXN") = ColScreenDetails("Mode")
                ' With SplitLength above 1, EV and N screen types open PageType in a new window
                ' through a startup script, and EV also sets evScrType. Every other case navigates
                ' the current window.
                If ColScreenDetails("SplitLength") > 1 Then
                    Select Case UCase(ColScreenDetails("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColScreenDetails("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColScreenDetails("PageType"))
                        Case Else
                            Response.Redirect(ColScreenDetails("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColScreenDetails("PageType"), False)
                End If
                HdnPageQryStrVal.Value = strPreviousScreenVal
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Business and Other Functions "

#Region " Function To Change Value Of Collection Entity "
    ''' <summary>
    ''' Every entry whose NAME matches is updated, not only the first. Collection items cannot be
    ''' changed in place, so INNERTEXT is removed and added again under the same key. Append
    ''' concatenates onto the old value, so "AB" then "C" gives "ABC". ColnEntVar must already be
    ''' set, because UBound raises on Nothing and the catch rethrows.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim intRowCount As Integer
        Try
            For intRowCount = 0 To UBound(ColnEntVar)
                If ColnEntVar(intRowCount).Item("NAME") = ItemName Then
                    Dim strPrevVal As Object
                    strPrevVal = ColnEntVar(intRowCount).Item("INNERTEXT")
                    ColnEntVar(intRowCount).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(intRowCount).Add(strPrevVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intRowCount).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region


#Region " Function to retrieve value from collection entity "
    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches, or "" when nothing matches or
    ''' ColnEntVar is Nothing.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Dim intCounter As Integer
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                For intCounter = 0 To UBound(ColnEntVar)
                    If ColnEntVar(intCounter).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intCounter).Item("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function


#End Region


#Region " Function To Retrieve The Value Of The Page Header Variable "
    ''' <summary>
    ''' Positions are 1-based over the pipe-split value: for "M1|S1|P1|R1", position 2 gives "S1"
    ''' and position 5 gives "" because only four parts exist. An empty value splits into a single
    ''' empty part. The position must be at least 1.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim strResult() As String
        Try
            ReDim strResult(4)
            strResult = Split(Value, "|")
            If strResult.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = strResult(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function to get value of UnAuthorised ID "
    ''' <summary>
    ''' Passes the session's UNQID together with the screen id and key fields to objUIFunctions, and
    ''' returns its array unchanged.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim StrRtnUnAuthID(2) As String
            Dim StrUnqId As String = Session("UNQID")
            StrRtnUnAuthID = objUIFunctions.FnGetUnAuthorizedId(StrUnqId, ScrId, KeyFields)
            Return StrRtnUnAuthID
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function To Retrieve Ack Type "

    ''' <summary>
    ''' True when the root ERRMSG element has at least one direct child named MsgType, otherwise
    ''' False. Callers upper-case both the XML and the name, so the case-sensitive XPath match
    ''' ignores case. A document whose root is not ERRMSG leaves MsgNode as Nothing and raises.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim MsgNode As XmlNode
        Dim MsgNodeCount As Integer
        Try
            Dim MsgDoc As New XmlDocument
            MsgDoc.LoadXml(StrXML)
            MsgNode = MsgDoc.SelectSingleNode("ERRMSG")
            MsgNodeCount = MsgNode.SelectNodes(MsgType).Count
            If MsgNodeCount > 0 Then
                FnIsMsgTypeExist = True
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function To Retrieve MsgBox Settings "

    ''' <summary>
    ''' Fills the three ByRef outputs from ERRMSG/MSGBOXSET. It is called only when that node
    ''' exists, and BTNTYPE, DEFFOCUS and DEFEVENT must each be present or the access raises.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim BtnNode As XmlElement
        Try
            BtnNode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = BtnNode.Item("BTNTYPE").InnerText
            StrDefFocus = BtnNode.Item("DEFFOCUS").InnerText
            StrDefEvent = BtnNode.Item("DEFEVENT").InnerText
            BtnNode = Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function To Show Messages "
    ''' <summary>
    ''' Button settings embedded in the message XML take priority; otherwise Action chooses them.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        ' This local hides the StrScrType used in the redirect URLs, so assignments here do not
        ' change those URLs.
        Dim StrScrType As String
        Try
            Dim strScript As String
            Dim XErrDoc As New XmlDocument()
            Dim XErrmsgNode As XmlNode
            XErrDoc.LoadXml(StrRtnErrMsg)
            XErrmsgNode = XErrDoc.SelectSingleNode("ERRMSG")
            Dim StrBtnType As String
            Dim StrDefFocus As String
            Dim StrDefEvent As String
            Dim StrChkMsg As String
            Dim StrCurScrId As String
            Dim blnIsMsgTypeExist As Boolean
            If XErrmsgNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XErrDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' Viewing and navigation actions get a single OK button.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ''--- Checking Validation Is Exist Or Not ---
                        blnIsMsgTypeExist = FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions"))
                        If blnIsMsgTypeExist = True Then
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
                        StrCurScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                        ' For screens outside this fixed list that have child pages, CN shows a
                        ' Yes/No prompt with resource P039 as the check text. The listed screens,
                        ' and pages without children, get OK. Actions matched by no case leave the
                        ' three settings as Nothing, which concatenate as empty text in the
                        ' script.
                        If StrCurScrId <> "LS11" And StrCurScrId <> "LS14" And StrCurScrId <> "LS15" And StrCurScrId <> "LSJL" And StrCurScrId <> "LSJLS" And StrCurScrId <> "LSJLB" Then
                            If blnHasChildPage = True Then
                                StrChkMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                                StrBtnType = "yesno"
                                StrDefFocus = "yes"
                                StrDefEvent = "yes"
                            Else
                                StrBtnType = "ok"
                                StrDefFocus = "ok"
                                StrDefEvent = "ok"
                            End If
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If
            ' For E with an empty MSGVALUE no box is shown, and FnRetriveFromDs runs instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' The message and check text are JavaScript-encoded because they sit inside
                ' single-quoted script literals.
                strScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChkMsg) & "');"
                ' After a toolbar action with a PROCESS entry, the screen type is taken from
                ' ViewState when it holds one, else Y for pages with children, else N. It is
                ' stored in HdnScrType and passed to FnAfterTBaction.
                If AfterTbAction = True And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) = True Then
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    strScript = strScript & "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) = True Then
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    strScript = strScript & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If

                strScript = strScript + "</SCRIPT>"

                RegisterStartupScript("ErrorMsg", strScript)
                ' The message is kept in ViewState so it is still available on the next postback.
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function To Set Tag Value "

    ''' <summary>
    ''' Replaces the content of the first TagName element with the current MSGVALUE content followed
    ''' by value, so "Failed." plus "Continue?" gives "Failed.Continue?", and returns the
    ''' reserialised XML. The prefix always comes from MSGVALUE, which matches the only call here.
    ''' Assigning InnerXml parses value as markup, and a missing tag raises.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim XDoc As XmlDocument
        Dim PrnNode As XmlElement
        Try
            'Create Document Object
            XDoc = New XmlDocument()
            'Load XML from the String
            XDoc.LoadXml(XMLStr)
            'Get the first node with the tag name
            PrnNode = XDoc.GetElementsByTagName(TagName).Item(0)
            PrnNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return XDoc.InnerXml
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function To Get Tag Value "

    ''' <summary>
    ''' Returns the inner markup, not only the text, of the first element with that name anywhere in
    ''' the document, or "" when there is none.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XDoc As XmlDocument
        Dim NodeList As XmlNodeList
        Try
            'Create Document Object
            XDoc = New XmlDocument()
            'Load XML from the String
            XDoc.LoadXml(Str)
            'Get all nodes with the tag name
            NodeList = XDoc.GetElementsByTagName(TagName)
            If NodeList.Count > 0 Then
                FnGetTagValue = NodeList(0).InnerXml
            Else
                FnGetTagValue = ""
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region
#End Region

End Class
