' Code-behind for a web page: it fills captions from XML and resource lookups, runs the G, H and U
' toolbar actions, jumps to another screen from a "Get It" code and shows server messages in a
' client-side message box. Most methods read MID, SCR, MPT and ACR from the pipe-delimited hidden
' field HdnPageQryStrVal through FnRetPageHdnVal. FnRtnColValue and FnChangeColValues read and
' write named values held in the ColnEntVar array of Collections, above all the operation tag
' "evOprtnTag". The message XML in StrRtnErrMsg must be set before FnShowMsgPage runs. Session
' keys built as screen id & "CALLED" carry state across redirects.
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Configuration.ConfigurationSettings
Imports TTUtils
Imports TTControls
Imports WELNONOFRW

Partial Public Class UL_EMICalculator_MW_Add
    Inherits System.Web.UI.Page

    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~To use String Seperator~~~~~~~~~~~~~~~~

    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~To get the return message after Session Database Action~~~~~~~~~~~~~~~~
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~End~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~Emailable Encrypted Link variables~~~~~~~~~~~~~~~~~
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~End~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        ' Blanks the seven per-control task columns in every row of TBLOMTASK while keeping the
        ' rows, so the table can be filled again; a missing table or column throws and is
        ' rethrown.
        Try
            Dim intCtr As Integer
            With dsFlds.Tables("TBLOMTASK")
                For intCtr = 0 To .Rows.Count - 1
                    With .Rows(intCtr)
                        .Item("CTLID") = ""
                        .Item("ENABLE") = ""
                        .Item("VISIBLE") = ""
                        .Item("READONLY") = ""
                        .Item("ROWHIDE") = ""
                        .Item("CLEARCTL") = ""
                        .Item("FOCUSTOCTRL") = ""
                    End With
                Next
            End With
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' For each DView row, sets the first PageCtlCaption beside the matching PageCtlName under
    ''' DETAIL/Table to that row's Value; rows with no matching node are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)

        Try

            Dim xmlList As XmlNodeList
            Dim xmlNode As XmlNode
            Dim xmlStrPth As String
            Dim intCtr As Integer

            Dim strACR = "LS09"


            For intCtr = 0 To DView.Count - 1
                ' Mid starts at strACR.Length + 2, so the four-character prefix and one separator
                ' are dropped, e.g. Name "LS09_LoanAmount" gives PageCtlName 'LoanAmount'.
                xmlStrPth = "DETAIL/Table[PageCtlName='" & Mid((DView(intCtr)("Name")), strACR.Length + 2) & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(xmlStrPth)

                If Not IsNothing(xmlNode) Then

                    ' Only the first caption node is overwritten when a table entry holds several.
                    xmlList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlList.Count > 0 Then
                        xmlList.Item(0).InnerText = DView(intCtr)("Value")
                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Each label text comes from FnAsgnCaptn, which is given the XML document, a default English
    ''' caption, the control key and a resource looked up under the key menu id &amp; "_" &amp;
    ''' control key in the current language.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Repayment List", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LLBLLoanAmount.Text = FnAsgnCaptn(xmlDoc, "Loan Amount", "LoanAmount", objTdll.FNReadResource(strMenuId & "_LoanAmount", strlang, "CAPTION"))
            LLBLRateofInterest.Text = FnAsgnCaptn(xmlDoc, "Rate of Interest", "RateofInterest", objTdll.FNReadResource(strMenuId & "_RateofInterest", strlang, "CAPTION"))

            LLBLFrequency.Text = FnAsgnCaptn(xmlDoc, "Frequency", "Frequency", objTdll.FNReadResource(strMenuId & "_Frequency", strlang, "CAPTION"))
            LLBLStartDate.Text = FnAsgnCaptn(xmlDoc, "Repayment Method", "StartDate", objTdll.FNReadResource(strMenuId & "_StartDate", strlang, "CAPTION"))

            LLBLDurMon.Text = FnAsgnCaptn(xmlDoc, "Duration Month", "DurMon", objTdll.FNReadResource(strMenuId & "_DurMon", strlang, "CAPTION"))
            LLBLDurDay.Text = FnAsgnCaptn(xmlDoc, "Duration Day", "DurDay", objTdll.FNReadResource(strMenuId & "_DurDay", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub

#Region "History"
    ''' <summary>
    ''' Runs the Get Draft (G), History (H) or Get Unauthorised (U) toolbar action, first writing an
    ''' audit entry unless the call came from the message display flow.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strMnuid, StrScrid, StrAcr, StrMPth As String
            strMnuid = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScrid = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMPth = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ' The branch is chosen by the trimmed hidden toolbar value, not by the Action
            ' argument; any other value does nothing.
            Select Case ToolTxt.Value.Trim
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    ' In view mode ("V"), the action letter is stored in Session under screen id &
                    ' "CALLED", the tag and page state are saved, and the browser is sent to the
                    ' add page, which performs the action. In any other mode the action runs on
                    ' this page directly.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrid & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Passing False to Redirect lets the current request finish, so code
                            ' after the Select still runs. CHILD=YES is added only when this page
                            ' is a child page.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strMnuid & "&SCR=" & StrScrid & "&MPT=" & StrMPth & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strMnuid & "&SCR=" & StrScrid & "&MPT=" & StrMPth, False)
                        End If
                    Else
                        ' The tag must be changed before the action runs, and the state is saved
                        ' after it, so the stored values show the new mode.
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrid & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strMnuid & "&SCR=" & StrScrid & "&MPT=" & StrMPth & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strMnuid & "&SCR=" & StrScrid & "&MPT=" & StrMPth, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrid & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strMnuid & "&SCR=" & StrScrid & "&MPT=" & StrMPth & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strMnuid & "&SCR=" & StrScrid & "&MPT=" & StrMPth, False)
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
#End Region

    ''' <summary>
    ''' Resolves the code typed into txtGetIt for the current screen, user and job role, then moves
    ''' to the screen it names. Nothing happens when the lookup returns no values.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim strGetIt As String

            ' The form must contain txtGetIt, because ToUpper is called on the value directly; the
            ' code is upper-cased so lookups do not depend on case.
            strGetIt = Request.Form("txtGetIt").ToUpper

            Dim colCore As New Collection
            colCore = objUIFunctions.FnGetItCommon(strGetIt,
                FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR),
                CStr(Session("evUsrId")),
                CStr(Session("evJobRole")))
            ' -1 is the integer value of True in VB.
            If colCore.Item("HasValues") = -1 Then
                ' The hidden field is rebuilt in the same pipe-delimited layout that
                ' FnRetPageHdnVal reads: menu id, screen id, menu path, access rights.
                HdnPageQryStrVal.Value = colCore.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += colCore.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += colCore.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += colCore.Item("AccessRights")
                ' The target screen receives acronym, screen type, mode and key fields joined by
                ' StrSeperator under screen id & "CALLED", e.g. acronym A, type E, mode V and keys
                ' K give "A" & sep & "E" & sep & "V" & sep & "K".
                Session.Item(colCore.Item("ScreenId") & "CALLED") = (colCore.Item("ScrAcronym") + StrSeperator)
                Session.Item(colCore.Item("ScreenId") & "CALLED") = Session.Item(colCore.Item("ScreenId") & "CALLED") + (colCore.Item("ScrType") + StrSeperator)
                Session.Item(colCore.Item("ScreenId") & "CALLED") = Session.Item(colCore.Item("ScreenId") & "CALLED") + (colCore.Item("Mode") + StrSeperator)
                Session.Item(colCore.Item("ScreenId") & "CALLED") = Session.Item(colCore.Item("ScreenId") & "CALLED") + colCore.Item("KeyFields")
                Session.Item(colCore.Item("ScreenId") & "PrntTlBarAXN") = colCore.Item("Mode")
                ' Only a multi-part result with screen type "EV" opens a new window through a
                ' startup script built from PageType; every other case redirects to PageType.
                If colCore.Item("SplitLength") > 1 Then
                    If colCore.Item("ScrType") = "E" Then
                        Response.Redirect(colCore.Item("PageType"), False)
                    ElseIf colCore.Item("ScrType") = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", colCore.Item("PageType"))
                    Else
                        Response.Redirect(colCore.Item("PageType"), False)
                    End If
                Else
                    Response.Redirect(colCore.Item("PageType"), False)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces, or with Append adds to, the INNERTEXT of every entry whose NAME equals ItemName;
    ''' the loop does not stop at the first match. ColnEntVar must not be Nothing, since UBound is
    ''' called on it directly.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim varPrvVal As Object
            Dim intCtr As Integer
            For intCtr = 0 To UBound(ColnEntVar)

                If ColnEntVar(intCtr)("NAME") = ItemName Then
                    varPrvVal = ColnEntVar(intCtr)("INNERTEXT")
                    ' A VB Collection item cannot be reassigned in place, so the value is removed
                    ' and added again under the same key. With Append, the old value "12" plus "3"
                    ' gives "123".
                    ColnEntVar(intCtr).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intCtr).Add(varPrvVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intCtr).Add(ItemValue, "INNERTEXT")
                    End If
                End If

            Next

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the first entry whose NAME matches is returned.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            'Returns "" for if the item not found or Col is Nothing
            FnRtnColValue = ""
            Dim intCtr As Integer
            If Not ColnEntVar Is Nothing Then
                For intCtr = 0 To UBound(ColnEntVar)
                    If ColnEntVar(intCtr)("NAME") = ItemName Then

                        FnRtnColValue = ColnEntVar(intCtr)("INNERTEXT")
                        Exit For
                    End If
                Next

            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the ERRMSG root has at least one child element named MsgType, otherwise
    ''' False. Callers upper-case both the XML and the name, so the match ignores case.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim xmlDoc As XmlDocument
            Dim xmlNode As XmlNode
            Dim xmlList As XmlNodeList
            Dim intLength As Integer
            xmlDoc = New XmlDocument
            xmlDoc.LoadXml(StrXML)
            xmlNode = xmlDoc.SelectSingleNode("ERRMSG")
            ' If the XML has no ERRMSG root, xmlNode is Nothing and this call throws.
            xmlList = xmlNode.SelectNodes(MsgType)
            intLength = xmlList.Count
            If intLength > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the button type, default focus and default event from ERRMSG/MSGBOXSET into the three
    ''' ByRef strings; a missing child element makes the InnerText access throw.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XEle As System.Xml.XmlElement
            XEle = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XEle.Item("BTNTYPE").InnerText
            StrDefFocus = XEle.Item("DEFFOCUS").InnerText
            StrDefEvent = XEle.Item("DEFEVENT").InnerText
            XEle = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds and registers the startup script that shows StrRtnErrMsg in the client message box,
    ''' then appends either the after-toolbar step or a toolbar rebuild, depending on the message
    ''' types present.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrRtnScript As String 'To indicate which scripts to be passed to the client side
            Dim xmlDoc As XmlDocument
            Dim xmlNode As XmlNode
            Dim StrBtnType, StrDefFocus, StrDefEvent As String
            Dim StrScrType As String

            xmlDoc = New XmlDocument
            xmlDoc.LoadXml(StrRtnErrMsg)
            xmlNode = xmlDoc.SelectSingleNode("ERRMSG")

            ' Settings in the message itself take priority over the defaults chosen from Action.
            If xmlNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(xmlDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' For F and V the three strings stay Nothing, and concatenation turns them
                    ' into empty strings in the script.
                    Case "F", "V"
                    Case "D", "N", "M", "R", "H", "G", "U", "E", "PB", "Z"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A"
                        ' Create and authorise actions that carry business-rule exceptions get a
                        ' yes/no box with focus on yes and "no" as the default event.
                        If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions")) Then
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


            ' The message is JavaScript-encoded so quotes and line breaks in it cannot end the
            ' string literal. The two empty arguments are passed as blank strings.
            StrRtnScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','" & "" & "','" & "" & "','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "');"

            ' The screen type comes from ViewState when it is set, otherwise from blnHasChildPage,
            ' "Y" or "N", and is stored in HdnScrType for the client.
            If (AfterTbAction And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process"))) Then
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
                StrRtnScript = StrRtnScript & "FnAfterTBaction('" & Trim(StrScrType) & "');"
            ElseIf FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) Then
                ' A validation failure restores the previous toolbar action, so the toolbar is
                ' rebuilt in its earlier state.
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
                StrRtnScript = StrRtnScript & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
            End If
            StrRtnScript = StrRtnScript & "</SCRIPT>"
            'Add scripts to show custom messagebox
            RegisterStartupScript("ErrorMsg", StrRtnScript)

            ' The message is kept in ViewState so it is still available on the next postback.
            Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the field at the given 1-based position of a pipe-delimited string, e.g. "M1|S2|P|R"
    ''' with position 2 gives "S2". A position past the end gives "", and a position below 1 indexes
    ''' out of range and throws.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim strPaths(4) As String

            strPaths = Split(Value, "|")

            ' The array size declared above is not used, because Split replaces the array.
            If strPaths.Length >= ForMenuOrScreenOrPathOrRights Then
                Return strPaths(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session's unique id together with the screen id and key fields to the shared UI
    ''' helper, and returns its result unchanged.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim strID(2) As String
            Dim strUnqSsnId As String
            strUnqSsnId = CStr(Session.Item("UNQID"))
            strID = objUIFunctions.FnGetUnAuthorizedId(strUnqSsnId, ScrId, KeyFields)
            Return strID
        Catch
            Throw
        End Try
    End Function


End Class
