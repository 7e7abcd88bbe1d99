Imports System.Drawing.Imaging
Imports System.Drawing
Imports System
Imports Xml = System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class UL_LnApplnReg_Add
    Inherits System.Web.UI.Page
    '//// Variable used to Return Error Message From Stored Procedure

#Region "Private Function for ToolBar Action - Get Draft/History/GetUnauthorised"
    ''' <summary>
    ''' Private Function to Get History/GetDraft/GetUnauthorised Function
    ''' </summary>
    ''' <param name="Action"></param>
    ''' <param name="blnFrmShowMsg"></param>
    ''' <remarks></remarks>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' Handles the three toolbar letters G, H and U in the same way. When the record tag
        ' evOprtnTag is "V", the action is not run here: the letter is stored in session, the tag
        ' is switched, state is saved and the browser is sent to the add page. In every other case
        ' the matching Proc routine runs in place. A ToolTxt value other than the three letters
        ' does nothing.
        Try

            '\\ Get Hidden Variable..
            Dim strMenuId As String
            Dim strScrId As String
            Dim strMenuPath As String
            Dim strAccRts As String
            ' Each value comes from a numbered position in the pipe-separated hidden field, and a
            ' position past the end gives an empty string, so a short hidden value yields empty
            ' query string parts rather than an error.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAccRts = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            If ToolTxt.Value.Trim = "G" Then
                ' The audit row is written only when blnFrmShowMsg is False. It records the
                ' session ids, the menu id, today's date formatted with Global_asax.DateFormat and
                ' the action name.
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' The key is the screen id followed by "CALLED", the same key pattern FnGetIt
                    ' uses for the screen it opens.
                    Session.Add(strScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' Entity values and dsFlds are saved before the redirect so they can be read
                    ' back on the next request. Redirect is passed False, so this response is not
                    ' ended and execution carries on to the end of the method.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        ' A child page carries CHILD=YES on the query string. Otherwise the URL is
                        ' the same as the standalone one below.
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' The tag is changed before the draft routine runs, and state is saved only
                    ' after it, so the stored copy holds that routine's results.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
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
                    Session.Add(strScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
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

#Region "Private Function To handle GetIt Action for Normal Screens"
    ''' <summary>
    ''' Private Function To handle GetIt Action for Normal Screens
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FnGetIt()
        ' Looks up the id typed in the GetIt box and, when the lookup gives values, opens the
        ' target screen. It does this either in a new window through a startup script or by a
        ' redirect.
        Try
            Dim idStr As String
            Dim Id As Collection

            ' Request.Form gives Nothing when txtGetIt is not posted, and calling ToUpper on
            ' Nothing raises an exception, so the field must be part of the post.
            idStr = Request.Form("txtGetIt").ToUpper()
            Id = New Collection

            Id = objUIFunctions.FnGetItCommon(idStr, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))

            ' A Nothing result ends the method with focus back on the GetIt box, leaving session
            ' and the hidden field unchanged.
            If IsNothing(Id) Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"
            ' Navigation happens only when HasValues equals -1. For any other value only
            ' BtnTriggered has been set.
            If Id("HasValues") = -1 Then
                ' The current hidden value is kept so it can be put back once the target screen's
                ' values have been used.
                Dim StrHdnVal As String
                StrHdnVal = HdnPageQryStrVal.Value
                ' Rebuilds the hidden field as MnuId|ScreenId|MenuPath|AccessRights, the layout
                ' FnRetPageHdnVal reads by position.
                HdnPageQryStrVal.Value = Id("MnuId") + "|"
                HdnPageQryStrVal.Value += Id("ScreenId") + "|"
                HdnPageQryStrVal.Value += Id("MenuPath") + "|"
                HdnPageQryStrVal.Value += Id("AccessRights")

                ' The target screen's CALLED entry joins acronym, screen type, mode and key fields
                ' with StrSeperator. For example "ABC", "N", "V" and "K1" give those four values
                ' in that order, separated by StrSeperator.
                Session.Item(Id("ScreenId") & "CALLED") = Id("ScrAcronym") + StrSeperator
                Session.Item(Id("ScreenId") & "CALLED") += Id("ScrType") + StrSeperator
                Session.Item(Id("ScreenId") & "CALLED") += Id("Mode") + StrSeperator
                Session.Item(Id("ScreenId") & "CALLED") += Id("KeyFields")

                Session.Item(Id("ScreenId") & "PrntTlBarAXN") = Id("Mode")

                ' With SplitLength above 1, types EV and N open PageType in a new window by
                ' script, and EV also sets evScrType. Every other case, including SplitLength of 1
                ' or less, redirects this window to PageType.
                If Id("SplitLength") > 1 Then
                    Dim ApplType
                    ApplType = UCase(Id("ScrType"))
                    If ApplType = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", Id("PageType"))
                    ElseIf ApplType = "N" Then
                        RegisterStartupScript("OpenNewWindow", Id("PageType"))
                    Else
                        Response.Redirect(Id("PageType"), False)
                    End If
                Else
                    Response.Redirect(Id("PageType"), False)
                End If
                ' Redirect was passed False, so this line still runs and puts back the original
                ' hidden value.
                HdnPageQryStrVal.Value = StrHdnVal
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Common Functions"

    ''' <summary>
    ''' ColnEntVar is an array of collections, each with NAME and INNERTEXT items. Every entry whose
    ''' NAME matches is updated, not only the first. Collection items cannot be overwritten, so
    ''' INNERTEXT is removed and added again under the same key. With Append, "AB" plus "C" gives
    ''' "ABC". Unlike FnRtnColValue, there is no Nothing check, so ColnEntVar must already be set.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i, ii As Integer
            ii = UBound(ColnEntVar)
            Dim InnerVal
            For i = 0 To ii
                If ColnEntVar(i)("NAME") = ItemName Then
                    InnerVal = ColnEntVar(i).Item("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")

                    If Append Then
                        ColnEntVar(i).Add(InnerVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns an empty string when
    ''' there is no match or when ColnEntVar is Nothing.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim i, ii As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                ii = UBound(ColnEntVar)
                For i = 0 To ii
                    If ColnEntVar(i)("NAME") = ItemName Then
                        Return ColnEntVar(i).Item("INNERTEXT")
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    'Code for Save Exceptions
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean

        ' Counts the direct children of the ERRMSG root whose tag name equals MsgType, ignoring
        ' case. For example, <ERRMSG><VALIDATIONS/></ERRMSG> with "Validations" gives True. With
        ' no match the function falls through and returns False. A root with another name leaves
        ' XRoot as Nothing, and the loop then raises an exception.
        Dim XDoc As Xml.XmlDocument
        Dim XRoot As Xml.XmlNode
        Dim IntTagCnt As Integer
        Try
            XDoc = New Xml.XmlDocument
            XDoc.LoadXml(StrXML)
            XRoot = XDoc.SelectSingleNode("ERRMSG")

            For Each XChild As Xml.XmlNode In XRoot.ChildNodes
                If UCase(XChild.Name) = UCase(MsgType) Then IntTagCnt += 1
            Next

            If IntTagCnt > 0 Then Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills the three ByRef strings from ERRMSG/MSGBOXSET. A missing BTNTYPE, DEFFOCUS or DEFEVENT
    ''' element raises an exception.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)

        Try
            Dim xNode As Xml.XmlElement
            xNode = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = xNode("BTNTYPE").InnerText
            StrDefFocus = xNode("DEFFOCUS").InnerText
            StrDefEvent = xNode("DEFEVENT").InnerText
            xNode = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads StrRtnErrMsg, picks the button set, default focus and default event, and builds a
    ''' startup script that calls FnDispMsg. It may then add a toolbar step for Process or
    ''' Validations messages. Last, it registers the script and keeps the message in ViewState.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim XDoc As Xml.XmlDocument
        Dim XRoot As Xml.XmlNode
        Dim StrScript As String
        Dim StrBtnType As String
        Dim StrDefEvent As String
        Dim StrChildMsg As String
        Dim StrDefFocus As String
        Try
            XDoc = New Xml.XmlDocument()
            XDoc.LoadXml(StrRtnErrMsg)
            XRoot = XDoc.SelectSingleNode("ERRMSG")

            ' A MSGBOXSET element in the message takes precedence over every rule based on the
            ' action letter.
            If XRoot.SelectNodes("MSGBOXSET").Count > 0 Then
                'Code for Save Exceptions

                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            ElseIf (Action = "F") Or (Action = "V") Or (Action = "D") Or (Action = "N") Or (Action = "M") _
                   Or (Action = "R") Or (Action = "H") Or (Action = "G") Or (Action = "U") Or (Action = "PB") Or (Action = "Z") Or (Action = "AP") Or (Action = "P") Then
                StrBtnType = "ok"
                StrDefFocus = "ok"
                StrDefEvent = "ok"
            ElseIf (Action = "C") Or (Action = "A") Or (Action = "E") = True Then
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
            ElseIf Action = "CN" = True Then
                ' The P039 text is only filled on this path. It goes in the last FnDispMsg
                ' argument, so every other path passes an empty child message.
                If blnHasChildPage Then
                    StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                    StrBtnType = "yesno"
                    StrDefFocus = "yes"
                    StrDefEvent = "yes"
                Else
                    StrBtnType = "ok"
                    StrDefFocus = "ok"
                    StrDefEvent = "ok"
                End If
            End If
            ' An "E" action with an empty MSGVALUE shows no message: the form is refilled from
            ' dsFlds and the method leaves before any script is registered or ViewState is
            ' written.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                Call FnRetriveFromDs()
                Exit Function
            Else
                ' Only the message XML is escaped with JavaScriptStringEncode. The button, focus,
                ' event and child message values are put into the quoted script as they are.
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & StrChildMsg & "');"
            End If
            Dim strNavType As String
            ' A Process entry after a toolbar action adds FnAfterTBaction. The navigation type
            ' comes from ViewState ScrType when set, otherwise Y or N depending on
            ' blnHasChildPage. At most one of this branch and the Validations branch runs.
            If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                If ViewState("ScrType") <> Nothing Then
                    strNavType = ViewState("ScrType")
                Else
                    If blnHasChildPage Then
                        strNavType = "Y"
                    Else
                        strNavType = "N"
                    End If
                End If
                HdnScrType.Value = Trim(strNavType)
                StrScript = StrScript + "FnAfterTBaction('" & Trim(strNavType) & "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                ' On validation messages the toolbar text goes back to the previous toolbar
                ' action, and the toolbar is rebuilt for the same navigation type.
                ToolTxt.Value = ViewState("PreTBAction")
                If ViewState("ScrType") <> Nothing Then
                    strNavType = ViewState("ScrType")
                Else
                    If blnHasChildPage Then
                        strNavType = "Y"
                    Else
                        strNavType = "N"
                    End If
                End If
                HdnScrType.Value = Trim(strNavType)
                StrScript = StrScript + "objTB.Build('" & Trim(strNavType) & "');objTB.fnChangeTBBtn('" & Trim(strNavType) & "');"
            End If

            StrScript = StrScript + "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", StrScript)
            ' The final message, including any P038 text added above, is kept in ViewState for
            ' later postbacks.
            ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The first element named TagName gets the current MSGVALUE content followed by value. With
    ''' TagName MSGVALUE this appends, so "Saved" plus " Continue?" gives "Saved Continue?". Setting
    ''' InnerXml parses value as markup, and a missing element raises an exception.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim xd As Xml.XmlDocument
        Dim xe As Xml.XmlElement
        Try
            xd = New Xml.XmlDocument
            xd.LoadXml(XMLStr)
            xe = xd.GetElementsByTagName(TagName).Item(0)
            xe.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value

            Return xd.InnerXml
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the inner XML of the first element with that name anywhere in the document, or an
    ''' empty string when none exists.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim xd As Xml.XmlDocument
        Dim xnList As Xml.XmlNodeList
        Try
            xd = New Xml.XmlDocument
            xd.LoadXml(Str)
            xnList = xd.GetElementsByTagName(TagName)

            If xnList.Count > 0 Then Return xnList(0).InnerXml Else Return ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Positions count from 1. For "M1|S1|P1|R1", position 2 gives "S1" and position 5 gives "". An
    ''' empty Value splits into one empty item, so position 1 gives "".
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim arrPageHdnVal(4) As String
            arrPageHdnVal = Split(Value, "|")
            If arrPageHdnVal.Length < ForMenuOrScreenOrPathOrRights Then
                Return ""
            Else
                Return arrPageHdnVal(ForMenuOrScreenOrPathOrRights - 1)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The lookup is keyed by the session UNQID with the screen id and key fields, and the array
    ''' from objUIFunctions is returned as it is.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim arrVoucherId(2) As String
            Dim strUnqId As String
            strUnqId = Session("UNQID")
            arrVoucherId = objUIFunctions.FnGetUnAuthorizedId(strUnqId, ScrId, KeyFields)
            Return arrVoucherId
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
