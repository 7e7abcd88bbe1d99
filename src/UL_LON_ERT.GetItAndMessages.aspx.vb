Imports System.Xml

Partial Public Class UL_LON_ERT
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Message XML whose root element is ERRMSG. FnShowMsgPage reads it, may append a question to
    ''' its MSGVALUE, and saves the result to ViewState so it survives the postback.
    ''' </summary>
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Name/value entries, each a Collection keyed "NAME" and "INNERTEXT". FnRtnColValue reads them
    ''' and FnChangeColValues rewrites them; the evOprtnTag entry drives the toolbar branching.
    ''' </summary>
    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' When True, toolbar redirects add CHILD=YES to the target query string.
    ''' </summary>
    Dim IsChildPage As Boolean

    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Four pipe-separated parts in the order MID|SCR|MPT|ACR, as built by FnInitScrSessions and
    ''' FnGetIt. Each part is read back through FnRetPageHdnVal.
    ''' </summary>
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    ''' <summary>
    ''' Dispatches on the trimmed ToolTxt code G, H or U. If evOprtnTag is "V", it records the code
    ''' under the screen's CALLED session key, sets the tag, saves state and redirects to
    ''' StrAddPageName. Otherwise it sets the tag, runs the matching fetch on this page and then
    ''' saves state. Any other code does nothing.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrScrId, StrMnuId, StrMnuPath, StrAccRights As String
            ' The menu, screen, path and rights parts are pulled from the hidden field so they can
            ' be carried into the redirect query string.
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            If ToolTxt.Value.Trim = ("G") Then 'Do get draft
                If blnFrmShowMsg = False Then
                    ' The audit row is written only when blnFrmShowMsg is False; a True value
                    ' skips auditing but still performs the action.
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' HttpSessionState.Add overwrites an existing key, so screen "S1" always holds
                    ' only the latest code under "S1CALLED".
                    Session.Add(StrScrId + "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' The tag is changed before state is stored, so the stored copy already
                    ' carries "G" when the add page loads it after the redirect.
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Passing False to Redirect sends the redirect without aborting the
                        ' request, so execution continues back out of this method.
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAccRights + "&MID=" + StrMnuId + "&SCR=" + StrScrId + "&MPT=" + StrMnuPath + "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAccRights + "&MID=" + StrMnuId + "&SCR=" + StrScrId + "&MPT=" + StrMnuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ' Outside "V" mode the draft is fetched here, and state is saved afterwards so
                    ' the stored copy reflects both the new tag and the fetch.
                    ProcGetDraftAction()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = ("H") Then 'do get history
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId + "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAccRights + "&MID=" + StrMnuId + "&SCR=" + StrScrId + "&MPT=" + StrMnuPath + "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAccRights + "&MID=" + StrMnuId + "&SCR=" + StrScrId + "&MPT=" + StrMnuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = ("U") Then 'get unauthorized
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId + "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAccRights + "&MID=" + StrMnuId + "&SCR=" + StrScrId + "&MPT=" + StrMnuPath + "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAccRights + "&MID=" + StrMnuId + "&SCR=" + StrScrId + "&MPT=" + StrMnuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If

            End If

        Catch
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Looks up the code typed in txtGetIt through objUIFunctions.FnGetItCommon and navigates to
    ''' the screen it resolves to. Navigation is either a startup script or a redirect, depending on
    ''' SplitLength and ScrType.
    ''' </summary>
    Private Function FnGetIt()

        Try
            Dim StrVal As String

            ' If the form carries no txtGetIt field, ToUpper is called on Nothing and throws.
            StrVal = Request.Form.Item("txtGetIt").ToUpper()
            Dim htQueryString As New Collection
            htQueryString = objUIFunctions.FnGetItCommon(StrVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))
            ' A Nothing result means the lookup produced no target; focus returns to the textbox
            ' and nothing else happens.
            If IsNothing(htQueryString) Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"

            ' -1 is the integer value of VB True, so this branch runs only when the lookup reports
            ' values.
            If htQueryString.Item("HasValues") = -1 Then
                Dim strHoldQryVal As String
                ' The page's own MID|SCR|MPT|ACR value is held here and put back at the end of
                ' this branch, after the target screen's values were written in between.
                strHoldQryVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = htQueryString.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += htQueryString.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += htQueryString.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += htQueryString.Item("AccessRights")
                ' The target screen's CALLED key holds ScrAcronym, ScrType, Mode and KeyFields
                ' joined by StrSeperator. For ScreenId "S1" the key is "S1CALLED". This differs
                ' from the single letter FnGHUToolBarAction stores under the same kind of key.
                Session(htQueryString.Item("ScreenId") & "CALLED") = htQueryString.Item("ScrAcronym") + StrSeperator
                Session(htQueryString.Item("ScreenId") & "CALLED") += htQueryString.Item("ScrType") + StrSeperator
                Session(htQueryString.Item("ScreenId") & "CALLED") += htQueryString.Item("Mode") + StrSeperator
                Session(htQueryString.Item("ScreenId") & "CALLED") += htQueryString.Item("KeyFields")
                Session(htQueryString.Item("ScreenId") & "PrntTlBarAXN") = htQueryString.Item("Mode")
                ' Only when SplitLength exceeds 1 can EV or N types open through a startup script,
                ' with PageType used as the script text. Every other case treats PageType as a URL
                ' and redirects to it.
                If htQueryString.Item("SplitLength") > 1 Then
                    Select Case UCase(htQueryString.Item("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", CStr(htQueryString.Item("PageType")))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", CStr(htQueryString.Item("PageType")))
                        Case Else
                            Response.Redirect(htQueryString.Item("PageType"), False)
                    End Select
                Else
                    Response.Redirect(htQueryString.Item("PageType"), False)
                End If
                HdnPageQryStrVal.Value = strHoldQryVal
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Updates every entry whose NAME matches, since the loop never exits early. A Collection item
    ''' cannot be reassigned by key, so INNERTEXT is removed and re-added. With Append, old "AB"
    ''' plus "C" gives "ABC". Unlike FnRtnColValue, a Nothing ColnEntVar makes UBound throw here.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False) 'changed to change value and append
        Try

            For count As Integer = 0 To UBound(ColnEntVar)
                If ColnEntVar(count).Item("NAME") = ItemName Then
                    Dim strOldVal As Object
                    strOldVal = ColnEntVar(count).Item("INNERTEXT")
                    ColnEntVar(count).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(count).Add(strOldVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(count).Add(ItemValue, "INNERTEXT")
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
            Dim StrVal As String = ""
            Dim intCntr As Integer
            If Not IsNothing(ColnEntVar) Then
                For intCntr = 0 To UBound(ColnEntVar)
                    If ColnEntVar(intCntr).Item("NAME") = ItemName Then
                        StrVal = ColnEntVar(intCntr).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return StrVal
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the ERRMSG root has at least one child element named MsgType, and
    ''' otherwise the default False. Callers uppercase both the XML and the name, so the match is
    ''' done in upper case. XML without an ERRMSG root leaves XMRootNode Nothing and throws.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XMRootNode As XmlNode
        Dim XMLDoc As New XmlDocument
        Dim xmlNDLst As XmlNodeList
        Dim intCnt As Integer
        Try
            'Check whether xml element is there
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(StrXML)
            XMRootNode = XMLDoc.SelectSingleNode("ERRMSG")
            xmlNDLst = XMRootNode.SelectNodes(MsgType)
            intCnt = xmlNDLst.Count
            If intCnt > 0 Then FnIsMsgTypeExist = True

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the BTNTYPE, DEFFOCUS and DEFEVENT texts from ERRMSG/MSGBOXSET into the ByRef
    ''' arguments. If any of these elements is missing, the default indexer returns Nothing and the
    ''' InnerText access throws.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim XMLMsgBoxNode As XmlElement

        Try
            XMLMsgBoxNode = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XMLMsgBoxNode("BTNTYPE").InnerText
            StrDefFocus = XMLMsgBoxNode("DEFFOCUS").InnerText
            StrDefEvent = XMLMsgBoxNode("DEFEVENT").InnerText
            XMLMsgBoxNode = Nothing
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Turns StrRtnErrMsg into a FnDispMsg startup script. An explicit MSGBOXSET wins over the
    ''' per-action defaults. After a toolbar action, a PROCESS message adds an FnAfterTBaction call.
    ''' Otherwise a VALIDATIONS message restores the previous toolbar action and rebuilds the
    ''' toolbar.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrScript As String
            Dim xmlNdLst As XmlNodeList
            Dim XMLDoc As New XmlDocument
            Dim XMRootNode As XmlNode
            Dim intCnt As Integer
            Dim strBtnTyp, strDefEvent, strDefFocus, strScrType, temp As String
            Dim blnNeedDefaultVal As Boolean
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(StrRtnErrMsg)
            XMRootNode = XMLDoc.SelectSingleNode("ERRMSG")
            xmlNdLst = XMRootNode.SelectNodes("MSGBOXSET")
            intCnt = xmlNdLst.Count
            If intCnt > 0 Then
                Call FnMsgBoxSettings(XMLDoc, strBtnTyp, strDefFocus, strDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        strBtnTyp = "ok"
                        strDefFocus = "ok"
                        strDefEvent = "ok"
                    ' For C, A and E, a BREXCEPTIONS element turns the alert into a yes/no
                    ' question with focus on yes and default event no. An action in neither list
                    ' leaves the three settings Nothing, which concatenate into the script as
                    ' empty text.
                    Case "C", "A", "E"
                        blnNeedDefaultVal = FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions"))
                        If blnNeedDefaultVal Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            strBtnTyp = "yesno"
                            strDefFocus = "yes"
                            strDefEvent = "no"
                        Else
                            strBtnTyp = "ok"
                            strDefFocus = "ok"
                            strDefEvent = "ok"
                        End If
                End Select
            End If


            ' This runs after the question may have been appended, so an E message with
            ' BREXCEPTIONS never has an empty MSGVALUE here. Only an E message with nothing to
            ' show goes to FnRetriveFromDs and emits no script. The And operator does not
            ' short-circuit, so the XML is parsed even when Action is not "E".
            blnNeedDefaultVal = Action = "E" And (FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "")

            If blnNeedDefaultVal Then
                Call FnRetriveFromDs()
                Exit Function
            Else
                ' The message text is JavaScript-string encoded before it is quoted; the button,
                ' focus and event settings are inserted as they are.
                StrScript = "<SCRIPT language='javascript'>" & "FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & strBtnTyp & "', 'Alert',true,'" & strDefFocus & "','" & strDefEvent & "');"
            End If

            If AfterTbAction And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) Then
                'Check the screen is childscreen or not
                If Not ViewState("ScrType") = Nothing Then
                    temp = ViewState("ScrType")
                Else
                    If blnHasChildPage Then
                        temp = "Y"
                    Else
                        temp = "N"
                    End If
                End If
                HdnScrType.Value = Trim(temp)
                StrScript = StrScript & "FnAfterTBaction('" & Trim(temp) & "');"
            ElseIf FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) Then
                ' A validation failure puts the previous toolbar action back into ToolTxt, so the
                ' rebuilt toolbar shows the state from before the failed action.
                ToolTxt.Value = ViewState("PreTBAction")
                If Not ViewState("ScrType") = Nothing Then
                    temp = ViewState("ScrType")
                Else
                    If blnHasChildPage Then
                        temp = "Y"
                    Else
                        temp = "N"
                    End If
                End If
                HdnScrType.Value = Trim(temp)
                StrScript = StrScript & "objTB.Build('" & Trim(temp) & "');objTB.fnChangeTBBtn('" & Trim(temp) & "');"

            End If

            StrScript = StrScript + "</SCRIPT>"
            ' Page.RegisterStartupScript keeps only the first script registered under a key, so a
            ' second "ErrorMsg" in the same request is ignored.
            RegisterStartupScript("ErrorMsg", StrScript)
            ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Appends value to the first element named TagName anywhere in the document and returns the
    ''' whole document. The prefix is always read from MSGVALUE, whatever TagName is. For example,
    ''' "Limit exceeded." becomes "Limit exceeded. Do You Want to Continue? ". The value is parsed
    ''' as XML markup, and a missing element throws.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XMLDoc As New XmlDocument
            Dim XMLMsgNode As XmlElement
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(XMLStr)
            XMLMsgNode = XMLDoc.GetElementsByTagName(TagName).Item(0)
            XMLMsgNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            FnSetTagValue = XMLDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the inner markup of the first element named TagName, or "" when there is none.
    ''' Entities stay escaped, so a message containing "&amp;" comes back as "&amp;amp;".
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim xmlDoc As New XmlDocument
            Dim empDocList As XmlNodeList
            Dim value As String
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(Str)
            empDocList = xmlDoc.GetElementsByTagName(TagName)
            If empDocList.Count > 0 Then
                value = empDocList.Item(0).InnerXml
                Return value
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Treats the enum value as a one-based position among the pipe-separated parts. For
    ''' "M1|S1|P1|R1", position 2 gives "S1". For "M1|S1", position 4 fails the length check and
    ''' gives "". A position of 0 or less passes the check and throws on the index.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Int32) As String
        Try
            Dim strSplitVal(4) As String
            strSplitVal = Split(Value, "|")
            If Not strSplitVal.Length < ForMenuOrScreenOrPathOrRights Then
                Return strSplitVal(ForMenuOrScreenOrPathOrRights - 1)
            Else : Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session's UNQID, the screen id and the key fields to objUIFunctions and returns
    ''' its array untyped.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim Arr(2) As String
            Dim StrVal As String = Session("UNQID")
            Arr = objUIFunctions.FnGetUnAuthorizedId(StrVal, ScrId, KeyFields)
            Return Arr
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds MID|SCR|MPT|ACR one part at a time: a non-empty query-string value wins, otherwise
    ''' the part already in the hidden field is kept. For example, "M1|S1|P1|R1" with ?SCR=S2
    ''' becomes "M1|S2|P1|R1". The other methods read their four values from this field.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim StrOldHdnVal As String = HdnPageQryStrVal.Value
            If Not Request.QueryString.Item("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString.Item("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrOldHdnVal, FnPageQryStrVal.MID) & "|"
            End If
            If Not Request.QueryString.Item("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString.Item("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrOldHdnVal, FnPageQryStrVal.SCR) & "|"
            End If
            If Not Request.QueryString.Item("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString.Item("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrOldHdnVal, FnPageQryStrVal.MPT) & "|"
            End If
            If Not Request.QueryString.Item("ACR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString.Item("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrOldHdnVal, FnPageQryStrVal.ACR)
            End If

            ' HdnStrTag changes only when the rights part is non-empty; an empty part leaves its
            ' earlier value in place.
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) = "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

        Catch
            Throw
        End Try
    End Function

End Class
