#Region "Inherited NameSpace"
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.HttpServerUtility
Imports System.Web.HttpContext
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Xml

#End Region
#Region "User Imports"
Imports WELNONOFRW.FRW.TTConfig
Imports WELNONOFRW.FRW.TTCalendar
Imports WELNONOFRW.FRW.TTCommon
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTDBOps
Imports DAL_LOANS
Imports OM_LOANS
Imports ClosedXML
Imports ClosedXML.Excel
#End Region
Partial Public Class UL_InPrincipal
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs the Get Draft (G), History (H) or Get Unauthorised (U) toolbar action chosen by the
    ''' trimmed hidden ToolTxt value; the Action argument is not read, and any other ToolTxt value
    ''' does nothing. Setting blnFrmShowMsg to True only skips the audit insert. There is no
    ''' repeat-click guard here, and every redirect carries the extra SCRTYP parameter.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Dim strMnuId, strScrId, StrAccRts, strMnuPath As String

        Try

            'Page Querry String Value in MnuId^ScrId^ScrType^MenuPath^Acr
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            ' The four values come from the pipe-separated HdnPageQryStrVal string through
            ' FnRetPageHdnVal. A missing slot yields an empty string, which then goes into the
            ' redirect URL as is.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAccRts = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            If ToolTxt.Value.Trim = "G" Then

                If blnFrmShowMsg = False Then

                    'Adding Audit Trail Information
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                End If

                ' In view mode the action is handed to StrAddPageName. The letter is parked in
                ' Session under the screen ID plus "CALLED", the tag is switched, and field values
                ' are saved before the redirect because the target page opens in a new request.
                If FnRtnColValue("evOprtnTag") = "V" Then

                    Session.Add(strScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                    ' Redirect is passed False, so the response is not ended and this method
                    ' returns normally after the call.
                    If IsChildPage Then

                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                    Else

                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMnuPath & "&SCRTYP=" & StrScrType, False)

                    End If

                Else
                    ' Outside view mode the tag is replaced (FnChangeColValues without Append)
                    ' before the Proc routine runs, so the routine sees the new letter. Storage is
                    ' saved after it, so the routine's changes reach the next request.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If

            ElseIf ToolTxt.Value.Trim = "H" Then

                If blnFrmShowMsg = False Then
                    'Adding Audit Trail Information
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")

                End If

                If FnRtnColValue("evOprtnTag") = "V" Then

                    Session.Add(strScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                    If IsChildPage Then

                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                    Else

                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMnuPath & "&SCRTYP=" & StrScrType, False)

                    End If

                Else

                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If

            ElseIf ToolTxt.Value.Trim = "U" Then

                If blnFrmShowMsg = False Then
                    'Adding Audit Trail Information
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                End If

                If FnRtnColValue("evOprtnTag") = "V" Then

                    Session.Add(strScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                    If IsChildPage Then

                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                    Else

                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMnuPath & "&SCRTYP=" & StrScrType, False)

                    End If

                Else

                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If

            End If


        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Jumps to another screen named in the txtGetIt box. FnGetItCommon resolves the uppercased
    ''' text for the current screen, user and job role into a Collection. Nothing means no jump, and
    ''' focus goes back to the box. Request.Form("txtGetIt") must be present, because ToUpper is
    ''' called on it.
    ''' </summary>
    Private Function FnGetIt()

        Dim strKeyVal As String
        Dim objCollVar As Collection
        Dim StrHdnVal As String
        Dim intCnt As Integer

        Try

            strKeyVal = Request.Form("txtGetIt").ToUpper
            objCollVar = New Collection

            objCollVar = objUIFunctions.FnGetItCommon(strKeyVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(objCollVar) Then

                SetFocus("txtGetIt")
                Exit Function

            Else

                ' BtnTriggered is set whenever a Collection comes back, even when HasValues is not
                ' -1 and nothing else happens.
                Session("BtnTriggered") = "btnGetIt"

                If objCollVar("HasValues") = -1 Then

                    ' The current value is kept so it can be put back at the end. In between, the
                    ' target screen's menu ID, screen ID, menu path and access rights are written
                    ' in the pipe-separated order that FnRetPageHdnVal reads.
                    StrHdnVal = HdnPageQryStrVal.Value

                    'Page Querry String Value in Secondary MnuId|ScrId|MenuPath|AccRights
                    HdnPageQryStrVal.Value = objCollVar("MnuId") + "|"
                    HdnPageQryStrVal.Value += objCollVar("ScreenId") + "|"
                    HdnPageQryStrVal.Value += objCollVar("MenuPath") + "|"
                    HdnPageQryStrVal.Value += objCollVar("AccessRights")

                    ' The target screen picks up its start-up state from Session under its own
                    ' screen ID plus "CALLED": acronym, screen type, mode and key fields, joined
                    ' by StrSeperator. The mode is also kept on its own under "PrntTlBarAXN".
                    Session.Item(objCollVar("ScreenId") & "CALLED") = objCollVar("ScrAcronym") + StrSeperator
                    Session.Item(objCollVar("ScreenId") & "CALLED") += objCollVar("ScrType") + StrSeperator
                    Session.Item(objCollVar("ScreenId") & "CALLED") += objCollVar("Mode") + StrSeperator
                    Session.Item(objCollVar("ScreenId") & "CALLED") += objCollVar("KeyFields")
                    Session.Item(objCollVar("ScreenId") & "PrntTlBarAXN") = objCollVar("Mode")

                    ' With SplitLength above 1 and a screen type of EV or N in any case, PageType
                    ' is emitted as a start-up script under the key "OpenNewWindow"; EV also sets
                    ' evScrType in Session. Every other case redirects to PageType.
                    If objCollVar("SplitLength") > 1 Then
                        If UCase(objCollVar("ScrType")) = "EV" Then
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", objCollVar("PageType"))
                        ElseIf UCase(objCollVar("ScrType")) = "N" Then
                            RegisterStartupScript("OpenNewWindow", objCollVar("PageType"))
                        Else
                            Response.Redirect(objCollVar("PageType"), False)
                        End If
                    Else
                        Response.Redirect(objCollVar("PageType"), False)
                    End If

                    ' Because the redirects pass False, execution reaches this line, and the
                    ' page's own query-string value is restored for the rest of this request.
                    HdnPageQryStrVal.Value = StrHdnVal

                End If


            End If


        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Sets the INNERTEXT of every ColnEntVar entry whose NAME equals ItemName. A VB Collection
    ''' item cannot be reassigned, so the old item is removed and a new one is added under the same
    ''' key. With Append the new value is concatenated: an INNERTEXT of "V" with "F" appended
    ''' becomes "VF". No match leaves the array unchanged, and nothing is returned.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)

        Dim intCnt, intTot As Integer
        Dim ColVal As Object

        Try

            For intCnt = 0 To UBound(ColnEntVar)
                If ColnEntVar(intCnt).Item("NAME") = ItemName Then

                    ColVal = ColnEntVar(intCnt).Item("INNERTEXT")
                    ColnEntVar(intCnt).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intCnt).Add(ColVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intCnt).Add(ItemValue, "INNERTEXT")
                    End If

                End If
            Next


        Catch ex As Exception

            Throw

        End Try


    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first ColnEntVar entry whose NAME equals ItemName. It returns
    ''' an empty string when ColnEntVar is Nothing or no entry matches, so callers cannot tell a
    ''' missing item from an empty one.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String

        Dim intCnt, intTot As Integer

        Try

            FnRtnColValue = ""

            If Not IsNothing(ColnEntVar) Then

                intTot = UBound(ColnEntVar)

                For intCnt = 0 To intTot

                    If ColnEntVar(intCnt).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intCnt).Item("INNERTEXT")
                        Exit Function
                    End If

                Next

            End If


        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Loads StrXML and counts the direct children of the root-level ERRMSG element whose name
    ''' matches MsgType, ignoring case. It returns True if at least one exists and False otherwise.
    ''' Text that is not well-formed XML makes LoadXml throw, and the exception is rethrown.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean

        Dim XtrnNode As XmlNode
        Dim XDoc As XmlDocument
        Dim intCnt, intTot As Integer

        Try
            XDoc = New XmlDocument

            XDoc.LoadXml(StrXML)
            XtrnNode = XDoc.SelectSingleNode("ERRMSG")
            For Each XChild As XmlNode In XtrnNode.ChildNodes
                If UCase(XChild.Name) = UCase(MsgType) Then intCnt += 1
            Next

            If intCnt > 0 Then
                FnIsMsgTypeExist = True
            End If


        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Returns its results through the three ByRef parameters: the BTNTYPE, DEFFOCUS and DEFEVENT
    ''' texts inside ERRMSG/MSGBOXSET of XDoc. FnShowMsgPage checks that MSGBOXSET exists before
    ''' calling it.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)

        Dim XmlElm As XmlElement

        Try

            XmlElm = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XmlElm.Item("BTNTYPE").InnerText
            StrDefFocus = XmlElm.Item("DEFFOCUS").InnerText
            StrDefEvent = XmlElm.Item("DEFEVENT").InnerText

            XmlElm = Nothing


        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Shows StrRtnErrMsg through the client-side FnDispMsg. Button type, default focus and default
    ''' event come from a MSGBOXSET block when the XML has one, and otherwise from Action. The
    ''' script is registered as a start-up script, and the message is kept in ViewState.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)

        'Function is used to show error messages 
        Dim XtrnNode As XmlNode
        Dim StrScript, StrDefEvent, StrDefFocus, StrBtnType, StrFunAcr, StrChildPage As String
        Dim XDoc As XmlDocument
        Dim StrTBScrType, msg As String

        Try

            XDoc = New XmlDocument

            XDoc.LoadXml(StrRtnErrMsg)

            XtrnNode = XDoc.SelectSingleNode("ERRMSG")

            If XtrnNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                ' Most codes get a plain OK box. For C, A and E, a BRExceptions entry appends
                ' resource text P038 to MSGVALUE and makes it a yes/no box. CN uses yes/no only
                ' when the page has a child page. Codes not listed leave the three strings unset,
                ' so they go into the script as empty text.
                Select Case Action

                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"

                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"

                    Case "C", "A", "E"

                        'The Error message is directly show in screen if no Validation or Process
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then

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

                        If blnHasChildPage Then
                            StrChildPage = objTdll.FNReadResource("P039", strlang, "MSG")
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

            'If Edit ation and no record found in retrieval means show the warning message and move to screen
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then

                ' For action E with an empty MSGVALUE, no box is shown: FnRetriveFromDs runs
                ' instead and no script is built, so ViewState keeps its earlier message.
                FnRetriveFromDs()

            Else

                ' JavaScriptStringEncode escapes the XML so that quotes and line breaks cannot end
                ' the single-quoted argument early. StrChildPage is only filled in the CN branch.
                StrScript = "<SCRIPT language='javascript'>" & _
                              "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & _
                            StrBtnType & "', 'Alert',true,'" & _
                            StrDefFocus & "','" & _
                             StrDefEvent & "','" & _
                             StrChildPage & "');"

                'If After performing the ToolBar action error messages occured then else part will execute 
                'the child post events to update the screen controls to the current action which performed before PostBack 
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then

                    'To Move Previous Tool Bar Action to Screen in Process Error Throws
                    If Not (ViewState("ScrType") = Nothing) Then
                        ' Process errors after a toolbar action take precedence over validation
                        ' errors. The screen type comes from ViewState when set; otherwise it is Y
                        ' when the page has a child page and N when not. The Validations branch
                        ' uses the same rule.
                        StrTBScrType = ViewState("ScrType")
                    Else
                        If (blnHasChildPage) Then
                            StrTBScrType = "Y"
                        Else
                            StrTBScrType = "N"
                        End If
                    End If

                    HdnScrType.Value = Trim(StrTBScrType)

                    StrScript = StrScript & "FnAfterTBaction('" & Trim(StrTBScrType) & "');"

                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then

                    'Then only special toolbar actions like vie and Edit will cause an onstart so the ToolBar Action has reset to the Previous ToolBar Action
                    'in case of error occured in Configured validation
                    ToolTxt.Value = ViewState("PreTBAction")

                    ' Validation errors put ToolTxt back to the letter saved in PreTBAction, so
                    ' the toolbar rebuilt by objTB.Build and fnChangeTBBtn shows the action that
                    ' was active before the failed one.
                    If Not (ViewState("ScrType") = Nothing) Then
                        StrTBScrType = ViewState("ScrType")
                    Else
                        If (blnHasChildPage) Then
                            StrTBScrType = "Y"
                        Else
                            StrTBScrType = "N"
                        End If
                    End If

                    HdnScrType.Value = Trim(StrTBScrType)

                    'The Error message is directly show in screen if no Validation or Process
                    StrScript = StrScript & "objTB.Build('" & Trim(StrTBScrType) & "');" & _
                                             "objTB.fnChangeTBBtn('" & Trim(StrTBScrType) & "');"

                End If

                StrScript = StrScript & "</SCRIPT>"

                ' The script is registered under the key "ErrorMsg"; a second registration under a
                ' key already used in the same request is ignored by RegisterStartupScript.
                RegisterStartupScript("ErrorMsg", StrScript)

                'Assign this error message to view state for further reference
                ViewState("StrRtnErrMsg") = StrRtnErrMsg

            End If


        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Replaces the inner XML of the first element named TagName and returns the whole document as
    ''' a string. The new content is always the existing MSGVALUE content followed by value, so a
    ''' call with MSGVALUE, as in FnShowMsgPage, appends text. The value is set through InnerXml, so
    ''' it is parsed as markup.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String

        Dim xDoc As XmlDocument
        Dim msgElmVal As XmlElement

        Try
            xDoc = New XmlDocument
            xDoc.LoadXml(XMLStr)
            msgElmVal = xDoc.GetElementsByTagName(TagName).Item(0)
            msgElmVal.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value

            Return xDoc.InnerXml


        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Returns the inner XML of the first element named TagName anywhere in Str, or an empty string
    ''' when there is none. For example,
    ''' "&lt;ERRMSG&gt;&lt;MSGVALUE&gt;Saved&lt;/MSGVALUE&gt;&lt;/ERRMSG&gt;" with MSGVALUE gives
    ''' "Saved". Child markup inside the element comes back as markup, not as plain text.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String

        Dim xDoc As XmlDocument
        Dim RtnVal As XmlNodeList

        Try

            xDoc = New XmlDocument

            xDoc.LoadXml(Str)

            RtnVal = xDoc.GetElementsByTagName(TagName)

            If RtnVal.Count > 0 Then
                FnGetTagValue = RtnVal(0).InnerXml
            Else
                FnGetTagValue = ""
            End If


        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Splits Value on "|" and returns the slot at the 1-based position
    ''' ForMenuOrScreenOrPathOrRights, or an empty string when there are fewer slots. For
    ''' "M1|S2|P3|R4", position 2 gives "S2" and position 5 gives "". An empty Value splits into one
    ''' empty slot, so position 1 returns "".
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String

        Dim StrArr(4) As String

        Try

            'QueryStringValue will contain MnuId^ScrId^ScrType^MenuPath^Acr
            StrArr = Split(Value, "|")
            If StrArr.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrArr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If


        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Passes the session's UNQID, the screen ID and the key fields to
    ''' objUIFunctions.FnGetUnAuthorizedId and returns its result unchanged; the declared array is
    ''' replaced by whatever that call returns.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)

        Dim StrArr(2), UnqId As String

        Try
            UnqId = Session("UNQID")
            StrArr = objUIFunctions.FnGetUnAuthorizedId(UnqId, ScrId, KeyFields)

            Return StrArr


        Catch ex As Exception

            Throw

        End Try

    End Function

End Class
