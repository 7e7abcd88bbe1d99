Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports System.Xml
Imports OM_LOANS
Imports System.Web.Configuration
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports DAL_LOANS

Partial Public Class UL_LON_SecValue
    Inherits System.Web.UI.Page


#Region "Function used to handle and detect ToolBarButtonClick"



    ''' <summary>
    ''' Handles the G, H and U toolbar actions (the audit labels are GetDraft, History and
    ''' GetUnauthorised). The branch is chosen by the trimmed ToolTxt value, not by the Action
    ''' argument. In view mode (operation tag "V"), the action is not run here. The letter is saved
    ''' in the session, state is stored, and the browser is sent to StrAddPageName. Page_Load there
    ''' finds the one-letter CALLED value and calls this function again with blnFrmShowMsg True. In
    ''' any other mode, the Proc action runs at once on this page.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            ' The hidden field holds "MID|SCR|MPT|ACR". These four values are carried into the
            ' redirect URLs so the add page builds the same hidden field again in
            ' FnInitScrSessions.
            Dim QrystrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim QrystrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim QrystrMPN As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim QrystrACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            If (ToolTxt.Value.Trim = "G") Then
                If (blnFrmShowMsg = False) Then
                    ' The audit row is skipped when Page_Load replays the action with
                    ' blnFrmShowMsg True. This way an action that was redirected out of view mode
                    ' is logged once, not twice.
                    objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If

                If (FnRtnColValue("evOprtnTag") = "V") Then
                    ' The key is the screen id plus "CALLED", so a screen id of "S1" gives
                    ' "S1CALLED". The next first load reads it, and Page_PreRender removes it.
                    Session.Add(QrystrScrId + "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' The tag change must be stored before the redirect, because the next request
                    ' reads the entity columns and the field dataset back from storage and the
                    ' session.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Passing False to Redirect does not end the request, so the rest of this
                        ' page's lifecycle still runs. CHILD=YES keeps the target page in child
                        ' mode.
                        Response.Redirect(StrAddPageName & "?ACR=" & QrystrACR & "&MID=" & QrystrMenuId & "&SCR=" & QrystrScrId & "&MPT=" & QrystrMPN & "&CHILD=YES", False)
                    Else

                        Response.Redirect(StrAddPageName & "?ACR=" & QrystrACR & "&MID=" & QrystrMenuId & "&SCR=" & QrystrScrId & "&MPT=" & QrystrMPN, False)

                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ' The Proc call must run before the storage writes, so that whatever it
                    ' changes is what the next request sees.
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf (ToolTxt.Value.Trim = "H") Then

                If (blnFrmShowMsg = False) Then
                    objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                End If

                If (FnRtnColValue("evOprtnTag") = "V") Then
                    Session.Add(QrystrScrId + "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & QrystrACR & "&MID=" & QrystrMenuId & "&SCR=" & QrystrScrId & "&MPT=" & QrystrMPN & "&CHILD=YES", False)
                    Else

                        Response.Redirect(StrAddPageName & "?ACR=" & QrystrACR & "&MID=" & QrystrMenuId & "&SCR=" & QrystrScrId & "&MPT=" & QrystrMPN, False)
                    End If
                Else

                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If

            ElseIf (ToolTxt.Value.Trim = "U") Then
                If (blnFrmShowMsg = False) Then
                    objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If

                If (FnRtnColValue("evOprtnTag") = "V") Then
                    Session.Add(QrystrScrId + "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & QrystrACR & "&MID=" & QrystrMenuId & "&SCR=" & QrystrScrId & "&MPT=" & QrystrMPN & "&CHILD=YES", False)
                    Else

                        Response.Redirect(StrAddPageName & "?ACR=" & QrystrACR & "&MID=" & QrystrMenuId & "&SCR=" & QrystrScrId & "&MPT=" & QrystrMPN, False)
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

#Region "To handle GetItButton Click"


    ''' <summary>
    ''' Looks up the uppercased txtGetIt value through FnGetItCommon. The hidden query-string field
    ''' is switched for a moment to the target screen's values, and the session entries that the
    ''' target page reads are written. The page is then opened or redirected, and the hidden field
    ''' is set back to this page's own value.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrAccnt As String = Request.Form("txtGetIt").ToUpper

            Dim Colnobj As New Collection

            Colnobj = objUIFunctions.FnGetItCommon(StrAccnt, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), CType(Session("evUsrId"), String), CType(Session("evJobRole"), String))


            ' Nothing means the lookup found nothing to open, so focus goes back to the input box
            ' and the session is left as it was.
            If IsNothing(Colnobj) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            ' Page_Load on the next first load sees this flag, removes it and calls FnGetItAction.
            Session("BtnTriggered") = "btnGetIt"
            If Colnobj("HasValues") = -1 Then
                Dim Str As String = HdnPageQryStrVal.Value

                ' The parts are written in the same MID|SCR|MPT|ACR order that FnRetPageHdnVal
                ' reads by position.
                HdnPageQryStrVal.Value = Colnobj("MnuId") + "|"
                HdnPageQryStrVal.Value += Colnobj("ScreenId") + "|"
                HdnPageQryStrVal.Value += Colnobj("MenuPath") + "|"
                HdnPageQryStrVal.Value += Colnobj("AccessRights")
                ' This CALLED value joins four fields with StrSeperator. The single letter written
                ' by FnGHUToolBarAction is different, and Page_Load tells them apart by checking
                ' for a length of exactly one.
                Session.Item(Colnobj("ScreenId") & "CALLED") = Colnobj("ScrAcronym") + StrSeperator
                Session.Item(Colnobj("ScreenId") & "CALLED") += Colnobj("ScrType") + StrSeperator
                Session.Item(Colnobj("ScreenId") & "CALLED") += Colnobj("Mode") + StrSeperator
                Session.Item(Colnobj("ScreenId") & "CALLED") += Colnobj("KeyFields")
                Session.Item(Colnobj("ScreenId") & "PrntTlBarAXN") = Colnobj("Mode")
                'Added Report Functionality
                If Colnobj("SplitLength") > 1 Then

                    ' Types EV and N are opened by a startup script with PageType. EV also sets
                    ' evScrType, which the opened page copies into ViewState once and then clears.
                    ' Every other type replaces this page through a redirect.
                    Select Case UCase(Colnobj("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", Colnobj("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", Colnobj("PageType"))
                        Case Else
                            Response.Redirect(Colnobj("PageType"), False)
                    End Select

                Else
                    Response.Redirect(Colnobj("PageType"), False)
                End If
                ' This restores the value saved at the start, because the target screen's values
                ' were needed only to build the session entries.
                HdnPageQryStrVal.Value = Str

            End If
        Catch
            Throw
        End Try
    End Function

#End Region


#Region "Function Used For Getting the Seperate Values from Colnentvar"

    ''' <summary>
    ''' ColnEntVar is an array of Collections, each keyed by NAME and INNERTEXT. A Collection item
    ''' cannot be replaced in place, so INNERTEXT is removed and added again. Every entry with a
    ''' matching name is changed, not just the first. With Append, "AB" and "C" give "ABC". There is
    ''' no Nothing check here, unlike FnRtnColValue, so ColnEntVar must already be loaded.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intOprnt, intTot As Integer
            Dim StrtempVal As Object
            intTot = UBound(ColnEntVar)
            For intOprnt = 0 To intTot
                If ColnEntVar(intOprnt)("NAME") = ItemName Then
                    StrtempVal = ColnEntVar(intOprnt)("INNERTEXT")
                    ColnEntVar(intOprnt).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(intOprnt).Add(StrtempVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intOprnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns "" when ColnEntVar
    ''' is Nothing or when no entry matches.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim intOprnt, intTot As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then

                intTot = UBound(ColnEntVar)
                For intOprnt = 0 To intTot
                    If ColnEntVar(intOprnt)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intOprnt)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#End Region


#Region "Function used for checking the presence of type of message"

    ''' <summary>
    ''' Counts the direct children of the ERRMSG root that are named MsgType. For example,
    ''' "&lt;ERRMSG&gt;&lt;Process/&gt;&lt;/ERRMSG&gt;" with "Process" gives True. With no match,
    ''' the Boolean result keeps its default of False. If there is no ERRMSG root, root_node is
    ''' Nothing and the call throws.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim rdoc As New XmlDocument
            Dim root_node As XmlNode
            Dim MsgTypeNodes As Integer
            rdoc.LoadXml(StrXML)
            root_node = rdoc.SelectSingleNode("ERRMSG")
            MsgTypeNodes = root_node.SelectNodes(MsgType).Count
            If (MsgTypeNodes > 0) Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Copies the BTNTYPE, DEFFOCUS and DEFEVENT texts from ERRMSG/MSGBOXSET into the ByRef
    ''' arguments. All three elements must be present.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim xTe As XmlElement   'Represents an XML element.
            xTe = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xTe.Item("BTNTYPE").InnerText
            StrDefFocus = xTe.Item("DEFFOCUS").InnerText
            StrDefEvent = xTe.Item("DEFEVENT").InnerText
            xTe = Nothing

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds and registers the FnDispMsg client script for StrRtnErrMsg. Button settings come from
    ''' MSGBOXSET when it is present; otherwise they are chosen from the action letter. For C, A or
    ''' E with BRExceptions, a question is appended and yes/no buttons are used, with "no" as the
    ''' default event. The other listed letters get an OK box. Extra script then either continues
    ''' after a toolbar Process message or rebuilds the toolbar after Validations.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try

            Dim StrBtnType, StrDefFocus, StrDefEvent As String
            Dim StrMsgScript As String
            Dim rdoc As New XmlDocument
            Dim root_node As XmlNode
            rdoc.LoadXml(StrRtnErrMsg)
            root_node = rdoc.SelectSingleNode("ERRMSG")
            Dim blnFieldOrTbMsg As Boolean
            If (root_node.SelectNodes("MSGBOXSET").Count > 0) Then
                FnMsgBoxSettings(rdoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        blnFieldOrTbMsg = FnIsMsgTypeExist(StrRtnErrMsg, "BRExceptions")
                        If blnFieldOrTbMsg Then
                            ' The question is appended before the MSGVALUE check below, so an E
                            ' action with business-rule exceptions always shows the message and
                            ' never retrieves silently.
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
            'if Getnext action doesn't have any message then auto retrive
            If (Action = "E") And (FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "") Then
                FnRetriveFromDs()
                Exit Function
            End If
            ' JavaScriptStringEncode escapes quotes and line breaks, so the XML message can sit
            ' inside single-quoted JavaScript literals.
            StrMsgScript = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & System.Web.HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefEvent) & "');"
            If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, "Process") Then
                Dim strScrType As String
                If Not Me.ViewState("ScrType") = Nothing Then
                    strScrType = CType(Me.ViewState("ScrType"), String)
                Else
                    If blnHasChildPage Then
                        strScrType = "Y"
                    Else
                        strScrType = "N"
                    End If
                End If
                Me.HdnScrType.Value = Trim(strScrType)
                StrMsgScript &= "FnAfterTBaction('" & Trim(strScrType) & "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, "Validations") Then
                ' A validation failure puts the toolbar back to the action that was active before
                ' this one.
                Me.ToolTxt.Value = CType(Me.ViewState("PreTBAction"), String)
                Dim strScrType As String
                If Not Me.ViewState("ScrType") = Nothing Then
                    strScrType = CType(Me.ViewState("ScrType"), String)
                Else
                    If blnHasChildPage Then
                        strScrType = "Y"
                    Else
                        strScrType = "N"
                    End If
                End If
                Me.HdnScrType.Value = Trim(strScrType)
                StrMsgScript &= "objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');"
            End If
            StrMsgScript &= "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", StrMsgScript)
            ' btnHdnErrMsg reads this on the next postback, when it checks whether a save returned
            ' a Process message.
            Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Finds the first element named TagName and sets its inner XML to the current MSGVALUE content
    ''' plus value. For example, "Limit exceeded." becomes "Limit exceeded. Do You Want to Continue?
    ''' ". The text is read from MSGVALUE whatever TagName is, and setting InnerXml parses it as
    ''' markup. The call throws when there is no such element.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim rdoc As New XmlDocument
            rdoc.LoadXml(XMLStr)

            Dim root_node As XmlElement
            root_node = rdoc.GetElementsByTagName(TagName).Item(0)
            root_node.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return rdoc.InnerXml

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Searches the whole document, not just the root's children. It returns the first match's
    ''' InnerXml, so any child markup is kept, and returns "" when there is no element with that
    ''' name.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim StrRtnVal As String
            Dim xDoc As New XmlDocument
            xDoc.LoadXml(Str)
            Dim xNdList As XmlNodeList
            xNdList = xDoc.GetElementsByTagName(TagName)
            If xNdList.Count > 0 Then
                StrRtnVal = xNdList.Item(0).InnerXml
            Else
                StrRtnVal = ""
            End If
            Return StrRtnVal
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The position is 1-based. For "M1|S2|P|R", position 2 gives "S2". A position past the last
    ''' part gives "". An empty Value splits into one empty part, so position 1 also gives "". A
    ''' position of 0 passes the length check but indexes -1 and throws.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            ' The declared size has no effect, because Split returns a new array that replaces it.
            Dim StrSpltArr(4) As String
            StrSpltArr = Microsoft.VisualBasic.Split(Value, "|")
            If StrSpltArr.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrSpltArr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session's unique id with the screen and key fields, and returns whatever array
    ''' objUIFunctions gives back.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try

            Dim StrSpltArr(2) As String
            Dim uid As String = CType(Session("UNQID"), String)
            StrSpltArr = objUIFunctions.FnGetUnAuthorizedId(uid, ScrId, KeyFields)
            FnGetUnAuthorizedId = StrSpltArr

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Partial Functions"
    ''' <summary>
    ''' Rebuilds the hidden field as "MID|SCR|MPT|ACR". Each part comes from the query string when
    ''' it is not empty; otherwise it comes from the previous hidden value. A partial URL therefore
    ''' keeps the parts it leaves out.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            ' The old value is copied first, because the hidden field is overwritten piece by
            ' piece below and would otherwise be read half-rebuilt.
            Dim StrHdnPageQryStrValue As String = HdnPageQryStrVal.Value
            If Not (Request.QueryString("MID") = "") Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrHdnPageQryStrValue, FnPageQryStrVal.MID) + "|"
            End If

            If Not (Request.QueryString("SCR") = "") Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdnPageQryStrValue, FnPageQryStrVal.SCR) + "|"
            End If

            If Not (Request.QueryString("MPT") = "") Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdnPageQryStrValue, FnPageQryStrVal.MPT) + "|"
            End If
            If Not (Request.QueryString("ACR") = "") Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdnPageQryStrValue, FnPageQryStrVal.ACR)
            End If
            ' HdnStrTag keeps its existing value when the rebuilt ACR part is empty.
            If Not (FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) = "") Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region


End Class
