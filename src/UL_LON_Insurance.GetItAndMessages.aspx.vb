#Region " Imports "

Imports System
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports Microsoft.VisualBasic
Imports OM_LOANS
Imports DAL_LOANS
Imports WELNONOFRW
Imports System.Math
Imports System.Object

#End Region
Partial Public Class UL_LON_Insurance
    Inherits System.Web.UI.Page

#Region " Private Variables "

#End Region

#Region " Controls "

#End Region
#Region " Toolbar Functions "

    ''' <summary>
    ''' Handles the page's toolbar actions for get draft, history and unauthorised records, the
    ''' Get-It jump to another screen, and the display of server messages. Throughout, it keeps the
    ''' screen's menu id, screen id, menu path and access rights in a pipe-separated hidden field.
    ''' FnInitScrSessions builds that field from the query string or from its previous value, and
    ''' FnRetPageHdnVal reads parts of it back for audit rows and redirect URLs. Entity state lives
    ''' in ColnEntVar, an array of collections that FnRtnColValue and FnChangeColValues read and
    ''' write; its operation tag decides whether a toolbar action runs in place or redirects.
    ''' Messages arrive as XML with an ERRMSG root in StrRtnErrMsg, and FnShowMsgPage picks button
    ''' settings from it and registers a client script that shows the message and then continues or
    ''' rebuilds the toolbar.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strScrId As String
            ' Each value is one part of the pipe-separated hidden field, read once here for the
            ' redirect URLs built below.
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim strMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim strAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ' ToolTxt holds the toolbar letter: G runs get draft, H history and U unauthorised;
            ' any other letter falls through and nothing is done.
            If ToolTxt.Value.Trim() = "G" Then
                ' No audit row is written when blnFrmShowMsg is True; otherwise one is logged with
                ' the action name, the user and today's date in the global date format.
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(DateTime.Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                'If the tool bar text is jst viewm pass the scrid to next page and redirect
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' The tag is changed before the values are stored, so ColnEntVar already holds
                    ' G when it is saved for the next page.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Redirect with False does not end the request, so the rest of this method
                        ' and the page life cycle still run afterwards.
                        Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath, False)
                    End If
                Else
                    ' In any other mode the draft is fetched on this page, and the values are
                    ' stored only after ProcGetDraftAction has run.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(DateTime.Now.Date, Global_asax.DateFormat), "History")
                End If
                ' Same view-versus-in-place split as for G, with H as the new tag and the Session
                ' value.
                If FnRtnColValue("evOprtnTag") = "V" Then

                    Session.Add(strScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim() = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(DateTime.Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                ' Same split again, using U for the tag and the Session value.
                If FnRtnColValue("evOprtnTag") = "V" Then

                    Session.Add(strScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            End If

        Catch
            ' Rethrows the exception unchanged; the Try blocks in this class add no handling of
            ' their own.
            Throw
        End Try
    End Function
#End Region
#Region " GETIT CONTROL FUNCTIONS "

    ''' <summary>
    ''' Jumps to another screen from the code typed in txtGetIt. FnGetItCommon gets the uppercased
    ''' text, the current screen id, the user and the job role, and returns Nothing when no jump is
    ''' possible, in which case focus goes back to the text box.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrScreenDetailsVal As String
            Dim ColnGetIt As New Collection
            Dim strval As String
            strval = Request.Form("txtGetIt").ToUpper
            ColnGetIt = objUIFunctions.FnGetItCommon(strval, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(ColnGetIt) Then
                SetFocus("txtGetIt")
                Exit Function
            Else
                Session("BtnTriggered") = "btnGetIt"

                ' A HasValues of -1, the VB value of True, means a target screen was found;
                ' anything else leaves the page as it is.
                If ColnGetIt("HasValues") = -1 Then

                    ' The current screen details are set aside and the hidden field is filled with
                    ' the target's menu, screen, path and rights, in the order FnRetPageHdnVal
                    ' expects. The saved value is put back before the method ends, so this page
                    ' keeps its own details.
                    StrScreenDetailsVal = HdnPageQryStrVal.Value

                    HdnPageQryStrVal.Value = ColnGetIt("MnuId") + "|"
                    HdnPageQryStrVal.Value += ColnGetIt("ScreenId") + "|"
                    HdnPageQryStrVal.Value += ColnGetIt("MenuPath") + "|"
                    HdnPageQryStrVal.Value += ColnGetIt("AccessRights")

                    ' The target's Session entry is keyed by its screen id plus CALLED and holds
                    ' acronym, screen type, mode and key fields joined by StrSeperator; the mode
                    ' is also stored alone under PrntTlBarAXN.
                    Session.Item(ColnGetIt("ScreenId") & "CALLED") = ColnGetIt("ScrAcronym") + StrSeperator

                    Session.Item(ColnGetIt("ScreenId") & "CALLED") += ColnGetIt("ScrType") + StrSeperator

                    Session.Item(ColnGetIt("ScreenId") & "CALLED") += ColnGetIt("Mode") + StrSeperator

                    Session.Item(ColnGetIt("ScreenId") & "CALLED") += ColnGetIt("KeyFields")

                    Session.Item(ColnGetIt("ScreenId") & "PrntTlBarAXN") = ColnGetIt("Mode")

                    ' With a SplitLength above 1, screen types EV and N open PageType in a new
                    ' window through a startup script, and EV also sets evScrType. Other types
                    ' redirect, and a SplitLength of 1 or less always redirects.
                    If ColnGetIt("SplitLength") > 1 Then
                        Select Case UCase(ColnGetIt("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", ColnGetIt("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", ColnGetIt("PageType"))
                            Case Else
                                Response.Redirect(ColnGetIt("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(ColnGetIt("PageType"), False)
                    End If

                    HdnPageQryStrVal.Value = StrScreenDetailsVal

                End If
            End If

        Catch
            Throw
        End Try

    End Function

#End Region
#Region " Custom Functions "

#Region " change the values in col "

    ''' <summary>
    ''' Sets INNERTEXT on every entry whose NAME equals ItemName, or appends to it when Append is
    ''' True; for example, INNERTEXT AB with ItemValue C and Append gives ABC. A VB Collection
    ''' cannot overwrite an item by key, so the old value is removed and re-added under the same
    ''' key. The loop does not stop at a match, so duplicate names are all changed, and an unknown
    ''' name changes nothing.
    ''' </summary>
    Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim StrTemp As Object
            For Count As Integer = 0 To UBound(ColnEntVar)
                If ColnEntVar(Count)("NAME") = ItemName Then
                    StrTemp = ColnEntVar(Count)("INNERTEXT")
                    ColnEntVar(Count).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(Count).Add(StrTemp + ItemValue, "INNERTEXT", Nothing, Nothing)
                    Else
                        ColnEntVar(Count).Add(ItemValue, "INNERTEXT", Nothing, Nothing)
                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches, or an empty string when no
    ''' entry matches or ColnEntVar is Nothing.
    ''' </summary>
    Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                For Count As Integer = 0 To UBound(ColnEntVar)
                    If ColnEntVar(Count)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(Count)("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Is Msg Type Exist "

    ''' <summary>
    ''' returns true/false if the msg type exist in the err msg xml 
    ''' </summary>
    ''' <param name="StrXML">err msg xml</param>
    ''' <param name="MsgType">Msgtype </param>
    ''' <returns>true/false</returns>
    ''' <remarks></remarks>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XmlNodesCnt As Integer
            Dim ErrMsgNode As XmlNode
            Dim XDoc As New System.Xml.XmlDocument
            XDoc.LoadXml(StrXML)
            ' Only direct children of the ERRMSG root are counted, because the XPath is the bare
            ' message type name relative to that node; the result stays False when there are none.
            ErrMsgNode = XDoc.SelectSingleNode("ERRMSG")
            ' chking for msgtype - muliple nodes
            XmlNodesCnt = ErrMsgNode.SelectNodes(MsgType).Count
            If XmlNodesCnt > 0 Then FnIsMsgTypeExist = True

        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnMsgBoxSettings "

    ''' <summary>
    ''' retives the msg box btntype,deffocus,defevent
    ''' </summary>
    ''' <param name="XDoc"></param>
    ''' <param name="StrBtnType">returns btn type</param>
    ''' <param name="StrDefFocus">returns deffocus</param>
    ''' <param name="StrDefEvent">returns defevennt</param>
    ''' <remarks></remarks>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, _
                                      ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XEle As System.Xml.XmlElement

            ' Each setting is the text of the first child with that name under ERRMSG/MSGBOXSET;
            ' the three ByRef arguments are the only output.
            XEle = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XEle.Item("BTNTYPE").InnerText
            StrDefFocus = XEle.Item("DEFFOCUS").InnerText
            StrDefEvent = XEle.Item("DEFEVENT").InnerText
            XEle = Nothing

        Catch
            Throw
        End Try

    End Function

#End Region

#Region " Msg Show Page "
    'Show the msg page/java msg after a transaction
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrBtnType, StrDefFocus, StrDefEvent As String
            Dim ClientScript As String
            Dim ErrMsgNode As XmlNode
            Dim XDoc As New System.Xml.XmlDocument
            Dim strScrTyp As String
            ' An explicit MSGBOXSET in the message overrides the defaults that are otherwise
            ' chosen from Action below.
            XDoc.LoadXml(StrRtnErrMsg)

            ErrMsgNode = XDoc.SelectSingleNode("ERRMSG")
            If ErrMsgNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' For F, V and D no button settings are assigned, so the three values reach
                    ' the script as empty strings.
                    Case "F", "V", "D"
                    Case "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"

                    Case "C", "A", "E"
                        ' For C, A and E, a BRExceptions node turns the message into a question:
                        ' the prompt is appended to MSGVALUE and a yes/no box opens with focus on
                        ' yes and no as the default event.
                        If FnIsMsgTypeExist(StrRtnErrMsg, "BRExceptions") = True Then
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

            ' Action E with an empty MSGVALUE shows no message and calls FnRetriveFromDs instead.
            ' The check runs after the prompt may have been appended, so an E with BRExceptions
            ' always reaches the message box.
            If (Action = "E") And (FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "") Then
                FnRetriveFromDs()
            Else
                ' The whole XML, not just MSGVALUE, is passed to FnDispMsg, encoded so that quotes
                ' and line breaks cannot end the JavaScript string literal.
                ClientScript = "<SCRIPT language='javascript'>FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + StrBtnType + "', 'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "');"
                ' After a toolbar action whose message has a Process node, the client goes on to
                ' FnAfterTBaction. Otherwise, a Validations node restores ToolTxt to the action
                ' saved in PreTBAction and rebuilds the toolbar.
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, "Process") = True Then

                    ' The screen type comes from ViewState when it is set; otherwise it is Y for a
                    ' page with a child page and N for the rest. It is also copied into HdnScrType
                    ' for the client.
                    If ViewState("ScrType") <> Nothing Then
                        strScrTyp = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            strScrTyp = "Y"
                        Else
                            strScrTyp = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strScrTyp)
                    ClientScript += "FnAfterTBaction('" + Trim(strScrTyp) + "');"
                Else

                    If FnIsMsgTypeExist(StrRtnErrMsg, "Validations") = True Then
                        ToolTxt.Value = ViewState("PreTBAction")
                        If ViewState("ScrType") <> Nothing Then
                            strScrTyp = ViewState("ScrType")
                        Else
                            If blnHasChildPage Then
                                strScrTyp = "Y"
                            Else
                                strScrTyp = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(strScrTyp)
                        ClientScript += "objTB.Build('" + Trim(strScrTyp) + "');objTB.fnChangeTBBtn('" + Trim(strScrTyp) + "');"
                    End If
                End If
                ClientScript += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", ClientScript)
                ' The message is kept in ViewState so that it survives the postback.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg

            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Set Tag Value"
    ''' <summary>
    ''' Replaces the content of the first TagName element with the current MSGVALUE content followed
    ''' by value, and returns the re-serialized document. With TagName MSGVALUE this appends, so
    ''' Limit exceeded. becomes Limit exceeded. Do You Want to Continue? . The value is set as
    ''' InnerXml, so any markup in it is parsed.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XmlDOc As New System.Xml.XmlDocument
            Dim xElement As System.Xml.XmlElement
            XmlDOc.LoadXml(XMLStr)
            xElement = XmlDOc.GetElementsByTagName(TagName).Item(0)
            xElement.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return XmlDOc.InnerXml
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Get Tag Value"
    ''' <summary>
    ''' Searches the whole document by element name and returns the first match's inner XML, or an
    ''' empty string when the tag is absent.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XmlDoc As New System.Xml.XmlDocument
            Dim xNodeLst As System.Xml.XmlNodeList
            XmlDoc.LoadXml(Str)
            xNodeLst = XmlDoc.GetElementsByTagName(TagName)
            If xNodeLst.Count > 0 Then
                Return xNodeLst.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Return Hdn page value"
    'return menuid or screen id or qrystr path
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        ' Splits the pipe-separated value and returns the part at the given 1-based position. For
        ' M1|S2|P3|R4 and position 2 the result is S2, and a position past the last part gives an
        ' empty string.
        Try
            Dim StrTempSplt(4) As String
            StrTempSplt = Split(Value, "|")
            If StrTempSplt.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrTempSplt(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Get Unauthorized keyfields "

    ''' <summary>
    ''' Returns the Unauthorised keyfields for the screen object
    ''' </summary>
    ''' <param name="ScrId">screen id</param>
    ''' <param name="KeyFields">keyfield</param>
    ''' <returns>unauth keyfields</returns>
    ''' <remarks></remarks>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        ' Passes the session's UNQID with the screen id and key fields to objUIFunctions and
        ' returns its result as is.
        Try
            Dim StrFldNAme(2) As String
            StrFldNAme = objUIFunctions.FnGetUnAuthorizedId(Session("UNQID"), ScrId, KeyFields)
            FnGetUnAuthorizedId = StrFldNAme
        Catch
            Throw
        End Try

    End Function

#End Region

#Region " Init Scr Sessions "
    'initialises the hidden field page load for use in the GTXML function 
    'Maintains the screen access rights
    Private Function FnInitScrSessions()
        ' Rebuilds HdnPageQryStrVal as menu id|screen id|menu path|access rights. Each part is
        ' taken from the query string when it is present and non-empty, and otherwise from the
        ' field's previous value, so postbacks without a query string keep the screen's details.
        Try
            Dim StrScreenDetailsVal As String
            'Store the page query string value in the hidden screen varitale

            StrScreenDetailsVal = HdnPageQryStrVal.Value

            'Check whether the menuid passed in the querystring values

            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else : HdnPageQryStrVal.Value = FnRetPageHdnVal(StrScreenDetailsVal, FnPageQryStrVal.MID) + "|"
            End If

            'Check whether the screen id passed in the querystring values

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else : HdnPageQryStrVal.Value += FnRetPageHdnVal(StrScreenDetailsVal, FnPageQryStrVal.SCR) + "|"
            End If

            'Check whether the sys path passed in the querystring values

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else : HdnPageQryStrVal.Value += FnRetPageHdnVal(StrScreenDetailsVal, FnPageQryStrVal.MPT) + "|"
            End If
            'Check whether the rights access passed in the querystring values

            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else : HdnPageQryStrVal.Value += FnRetPageHdnVal(StrScreenDetailsVal, FnPageQryStrVal.ACR)
            End If

            'Copy the ScrTag to Hidden field for adding it to Audit trail 
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#End Region

End Class
