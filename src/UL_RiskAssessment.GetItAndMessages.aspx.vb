' Handles three record-fetch toolbar actions (draft, history, unauthorised), the quick-navigation
' box and the server-side message dialog for the page. Navigation data travels in a pipe-separated
' hidden field holding menu id, screen id, menu path and access rights, which FnRetPageHdnVal
' reads by one-based position. Working values live in ColnEntVar, an array of collections keyed
' NAME and INNERTEXT, read by FnRtnColValue and written by FnChangeColValues. Messages arrive as
' XML under an ERRMSG root. FnShowMsgPage picks the dialog buttons from its MSGBOXSET child or
' from the action code, then registers a startup script that calls FnDispMsg.
Imports System.Math
Imports System.Xml
Imports Xml = System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports ClosedXML.Excel
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization

Imports TTDataAccess.db_Access
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTGeneral
Imports WELNONOFRW.FRW.TBTypes
Imports WELNONOFRW.FRW.Converter
Imports WELNONOFRW.FRW.TTConfigFrw
Imports WELNONOFRW.FRW.TTCommon
Imports WELNONOFRW.FRW.TTAuditLog
Imports WELNONO.RABS.FRW.TBTypes
Imports WELNONO.RABS.Common
Imports WELNONOFRW.FRW.TTDeveloper

Partial Public Class UL_RiskAssessment
    Inherits System.Web.UI.Page
    
#Region "For Auditlog"


    ''' <summary>
    ''' The branch is chosen from the trimmed ToolTxt value, so any value other than G, H or U does
    ''' nothing. When blnFrmShowMsg is True, the audit insert is skipped but the action still runs.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            ' FnRetPageHdnVal takes each FnPageQryStrVal value as a one-based position in the
            ' pipe-separated hidden field.
            Dim MnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim MPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim ACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Select Case ToolTxt.Value.Trim()
                Case "G"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' In view mode the tag is switched and the collections are saved before going
                    ' to the add page. Passing False to Redirect lets this request finish instead
                    ' of ending it at once.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                        ' A child page adds CHILD=YES; the rest of the query string is the same in
                        ' both branches.
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the draft is fetched on this page, and the collections
                        ' are saved after the fetch so that they hold its results.
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction() : AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                    End If
                Case "H"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add overwrites any earlier value under ScrId & "CALLED", so only
                        ' the latest action code is kept.
                        Session.Add(ScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction() : AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                    End If
                ' Same flow as G and H, but it records U and fetches unauthorised records.
                Case "U"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U")
                        ProcGetUnauthorised() : AsgnEntColintoStorage() : AsgnDsfldsintoSession()
                    End If
            End Select

        Catch
            Throw
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Passes the typed code, upper-cased, to FnGetItCommon with the current screen id, user and
    ''' job role. A Nothing result means the lookup gave no target, so focus goes back to the box.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim strGetIt As String = Request.Form.Item("txtGetIt").ToUpper
            Dim ColMnuIdDets As New Collection        ''MNUID,SCRID,MNUPATH,
            ColMnuIdDets = objUIFunctions.FnGetItCommon(strGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ColMnuIdDets) Then SetFocus("txtGetIt") : Exit Function

            Session("BtnTriggered") = "btnGetIt"

            ' -1 is the numeric value of True in VB, so this branch runs only when the lookup
            ' reported values.
            If ColMnuIdDets.Item("HasValues") = -1 Then
                ' The hidden field is rebuilt with the target screen's four values during
                ' navigation and restored from strTmp at the end, so this page keeps its own
                ' values.
                Dim strTmp As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColMnuIdDets.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += ColMnuIdDets.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColMnuIdDets.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColMnuIdDets.Item("AccessRights")

                ' The target screen's CALLED entry is acronym, type, mode and key fields joined by
                ' StrSeperator, in that order.
                Session.Item(ColMnuIdDets.Item("ScreenId") & "CALLED") = ColMnuIdDets.Item("ScrAcronym") + StrSeperator
                Session.Item(ColMnuIdDets.Item("ScreenId") & "CALLED") += ColMnuIdDets.Item("ScrType") + StrSeperator
                Session.Item(ColMnuIdDets.Item("ScreenId") & "CALLED") += ColMnuIdDets.Item("Mode") + StrSeperator
                Session.Item(ColMnuIdDets.Item("ScreenId") & "CALLED") += ColMnuIdDets.Item("KeyFields")

                Session.Item(ColMnuIdDets.Item("ScreenId") & "PrntTlBarAXN") = ColMnuIdDets.Item("Mode")
                ' When SplitLength is above 1, types EV and N register PageType as a startup
                ' script under the key OpenNewWindow, and all other types redirect to PageType.
                If ColMnuIdDets.Item("SplitLength") > 1 Then
                    Select Case UCase(ColMnuIdDets.Item("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"  ''Purpose : For validation in master BR 
                            RegisterStartupScript("OpenNewWindow", ColMnuIdDets.Item("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColMnuIdDets.Item("PageType"))
                        Case Else
                            Response.Redirect(ColMnuIdDets.Item("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColMnuIdDets.Item("PageType"), False)
                End If

                HdnPageQryStrVal.Value = strTmp
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Every entry whose NAME matches is updated, not only the first. Collection has no replace, so
    ''' INNERTEXT is removed and added back under the same key. With Append, "AB" plus "C" gives
    ''' "ABC".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim Max As Integer = UBound(ColnEntVar)
            Dim vartemp As Object
            For i As Integer = 0 To Max
                If ColnEntVar(i).Item("NAME") = ItemName Then
                    vartemp = ColnEntVar(i).Item("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add(vartemp + ItemValue, "INNERTEXT")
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
    ''' Returns the INNERTEXT of the first entry whose NAME matches. If ColnEntVar is Nothing or
    ''' nothing matches, it returns "".
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                Dim Max As Integer = UBound(ColnEntVar)
                For i As Integer = 0 To Max
                    If ColnEntVar(i).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(i).Item("INNERTEXT")
                        ' Leaves the loop at the first match, so later duplicates are never read.
                        GoTo EndFn
                    End If
                Next
            End If
EndFn:
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Counts direct children of the ERRMSG root whose names match MsgType in any case. It returns
    ''' True when the count is above zero and otherwise returns the Boolean default, False.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim count As Integer
            Dim XDoc As New System.Xml.XmlDocument
            XDoc.LoadXml(StrXML)
            ' With no ERRMSG root this is Nothing, and the loop below throws.
            Dim XNdeERRMSG As System.Xml.XmlNode = XDoc.SelectSingleNode("ERRMSG")
            For Each XChild As System.Xml.XmlNode In XNdeERRMSG.ChildNodes
                If UCase(XChild.Name) = UCase(MsgType) Then count += 1
            Next
            If count > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads the three MSGBOXSET child texts into the ByRef arguments. If any of those children is
    ''' missing, Item returns Nothing and the read throws.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            '- [START] Purpose: Getting Msg Properties
            Dim XNdeMSGBOXSET As Xml.XmlElement
            XNdeMSGBOXSET = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XNdeMSGBOXSET.Item("BTNTYPE").InnerText
            StrDefFocus = XNdeMSGBOXSET.Item("DEFFOCUS").InnerText
            'Progress bar Process at UI End, once the Transaction completed at server end'
            StrDefEvent = XNdeMSGBOXSET.Item("DEFEVENT").InnerText
            XNdeMSGBOXSET = Nothing
            '- [END] Purpose: Getting Msg Properties
        Catch
            Throw
        End Try
    End Function
 
    ''' <summary>
    ''' Works on the page field StrRtnErrMsg, which must be XML with an ERRMSG root.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XDoc As New System.Xml.XmlDocument
            XDoc.LoadXml(StrRtnErrMsg)
            Dim XNdeERRMSG As System.Xml.XmlNode = XDoc.SelectSingleNode("ERRMSG")

            Dim StrDefEvent As String
            Dim StrDefFocus As String
            Dim OnNoClick As String
            Dim StrBtnType As String

            Dim StrChildMsg As String
            Dim ScrType As String

            ' A MSGBOXSET element in the message takes priority over every action-based default
            ' below.
            If XNdeERRMSG.SelectNodes("MSGBOXSET").Count > 0 Then
                ' The parameters line up by position: BTNTYPE goes to StrBtnType, DEFFOCUS to
                ' StrDefFocus and DEFEVENT to StrDefEvent.
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' These actions show a plain ok dialog. An action in no case here leaves the
                    ' three settings Nothing, and they become empty text in the script.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"

                        'Temparory fix
                        Dim Blnisexists As Boolean = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If Blnisexists = True Then
                            ' Adds resource text P038 to the message and switches the dialog to
                            ' yes/no. Element names are compared upper-cased, so the check matches
                            ' them in any case.
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            ' Focus starts on yes, but the default event is no.
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If

                    ' With a child page, resource text P039 goes out as a separate child message
                    ' under a yes/no dialog that defaults to yes.
                    Case "CN"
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
                End Select
            End If


            'Remain silent Deletion if already exist (for web service part)
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                ' Because And does not short-circuit, MSGVALUE is parsed for every action. For E
                ' with an empty MSGVALUE, no dialog is built and the data is reloaded through
                ' FnRetriveFromDs.
                FnRetriveFromDs()
            Else
                ' The two message strings are JavaScript-encoded so that quotes in them cannot
                ' break the single-quoted literals. The button settings are inserted without
                ' encoding.
                Dim StrJSFn As String = "<SCRIPT language='javascript'>FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + StrBtnType + "', 'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "','" + HttpUtility.JavaScriptStringEncode(StrChildMsg) + "');"

                'Call js for asynchronise record deletion
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    ' A ScrType stored in ViewState wins. Otherwise it is Y with a child page and
                    ' N without one.
                    If ViewState("ScrType") <> Nothing Then
                        ScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            ScrType = "Y"
                        Else
                            ScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    StrJSFn = StrJSFn + "FnAfterTBaction('" & Trim(ScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ' A validation failure puts the previous toolbar action from ViewState back
                    ' into ToolTxt before the script rebuilds the toolbar for ScrType.
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        ScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            ScrType = "Y"
                        Else
                            ScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    StrJSFn = StrJSFn + "objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');"
                End If
                StrJSFn = StrJSFn + "</SCRIPT>"

                ' Startup scripts are keyed, so a second ErrorMsg registration in the same request
                ' is ignored.
                RegisterStartupScript("ErrorMsg", StrJSFn)
                ' Keeps the final message, including any appended P038 text, in ViewState for
                ' later postbacks.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the first element named TagName to the current MSGVALUE content followed by value. With
    ''' MSGVALUE "Rule failed." and value " Continue?", the result is "Rule failed. Continue?".
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As New Xml.XmlDocument
            XDoc.LoadXml(XMLStr)
            Dim XmlElmt As Xml.XmlElement = XDoc.GetElementsByTagName(TagName).Item(0)
            ' Assigning InnerXml parses value as markup, so markup characters in it must form
            ' valid XML or loading fails.
            XmlElmt.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            ' Returns the whole document re-serialized, not just the changed element.
            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Searches the whole document, not just direct children, and returns the first match's inner
    ''' XML, or "" when there is no match.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As New Xml.XmlDocument
            XDoc.LoadXml(Str)
            Dim nodeList As Xml.XmlNodeList = XDoc.GetElementsByTagName(TagName)
            If nodeList.Count > 0 Then Return nodeList(0).InnerXml Else Return ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' For "M1|S2|P|R", position 2 returns "S2", and position 5 returns "" because only four parts
    ''' exist. Position 0 passes the length check but indexes -1 and throws.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim strtmp(4) As String
            ' Split replaces the four-slot array declared above, so the part count follows the
            ' input.
            strtmp = Split(Value, "|")
            If strtmp.Length >= ForMenuOrScreenOrPathOrRights Then Return strtmp(ForMenuOrScreenOrPathOrRights - 1)
            Return ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session UNQID, screen id and key fields to objUIFunctions and returns its array
    ''' unchanged. The function has no declared type, so callers receive an Object.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            ''------Purpose : For Validation of duplicate record stage loan
            Dim strreturnId(2) As String
            Dim strUnqId As String = Session("UNQID")
            strreturnId = objUIFunctions.FnGetUnAuthorizedId(strUnqId, ScrId, KeyFields)
            Return strreturnId

        Catch
            Throw
        End Try
    End Function
End Class
