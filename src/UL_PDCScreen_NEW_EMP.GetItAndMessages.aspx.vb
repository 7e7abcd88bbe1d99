' Handles the page's Get Draft, History and Get Unauthorised toolbar actions, the Get It jump to
' another screen, lookups and updates on the entity collection, and the script that shows a
' message box. The shared state is the ColnEntVar array of NAME/INNERTEXT collections, the
' pipe-delimited HdnPageQryStrVal, Session and ViewState keys, and the StrRtnErrMsg XML. Toolbar
' actions set the evOprtnTag entry first, then either load data in place or redirect to
' StrAddPageName. FnShowMsgPage reads StrRtnErrMsg, picks button settings and registers a
' FnDispMsg startup script.
#Region "Imports"

Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW.TTDAL
Imports WELNONOFRW.FRW.TTUtils
Imports System.Xml
Imports System.Web.UI
Imports ClosedXML.Excel
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTAuditTrail
#End Region

Partial Public Class UL_PDCScreen_NEW_EMP
    Inherits System.Web.UI.Page

#Region "Class Level Variables"
#End Region

#Region "Controls"
    ''' <summary>
    ''' The grid routines look up a control with this ID inside each grid row.
    ''' </summary>
    Protected WithEvents LBLChequesubmission As Global.System.Web.UI.WebControls.DropDownList
#End Region

#Region "Toolbar Functions"
    '-------------------------------------------------------------------------
    'FUNCTION NAME  : FnGHUToolBarAction
    'DESCRIPTION    : Called by GHU toolbar for submitmode as G,H & U
    '               : The toolbar button id is passed to it as parameter
    '               : An argument blnFrmShowMsg is passed through which the
    '               : function decides whether audit trail is to be passed.
    '----------------vbCrLf---------------------------------------------------------

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            ' HdnPageQryStrVal holds MID|SCR|MPT|ACR in that order, the same order FnGetIt writes
            ' at 186-189. The four values are read back so the redirect can rebuild the query
            ' string.
            Dim StrMnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim StrMnuPth As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim StrAccsRgt As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ' The branch comes from the trimmed posted ToolTxt value. Any value other than G, H or
            ' U does nothing.
            If ToolTxt.Value.Trim = "G" Then
                ' A True blnFrmShowMsg skips the audit insert. Otherwise one audit row is written
                ' with the menu id, today's date formatted by Global_asax.DateFormat and the label
                ' for the action.
                If Not (blnFrmShowMsg) Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "GetDraft")
                End If
                ' When the tag is "V" the page does not load data itself. It records the action in
                ' Session, saves state and redirects to StrAddPageName. Any other tag loads the
                ' data in place.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' The key is the screen id plus "CALLED", so for SCR=123 Session("123CALLED")
                    ' becomes "G". FnGetIt writes a longer value under the same key pattern.
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' The tag is changed before the two storage calls, so what they save already
                    ' carries the new action.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Passing False for endResponse means the rest of this method and the page
                        ' lifecycle still run after the redirect. CHILD=YES is added only for a
                        ' child page.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccsRgt & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPth & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccsRgt & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPth & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ' The tag is set before loading, and storage and session copies are taken
                    ' afterwards so they include the loaded values.
                    ProcGetDraftAction()                 'To fill the fields with values from DB
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not (blnFrmShowMsg) Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccsRgt & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPth & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccsRgt & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPth & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()              'To fill the fields with values from DB
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not (blnFrmShowMsg) Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccsRgt & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPth & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccsRgt & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPth & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()                 'To fill the fields with values from DB
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            End If    'G,H,U

        Catch Excp As Exception

            ' Rethrows with the original stack trace, so callers see the first error.
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Converts the XML in btnHidden to a DataSet. For each grid row where the CMPID comparison
    ''' holds, it disables the LBLChequesubmission dropdown in that row.
    ''' </summary>
    Public Function FnGridView()
        Dim Exp As Exception
        Try
            Dim Ds1 As DataSet
            Dim dr As DataRow
            Dim legaldr As DataRow
            Dim Dt As New DataTable
            Dim DtLeg As New DataTable
            Dim IDValue As New DataSet
            Dim tstvalues As New DataSet
            Dim SeleValues As New DataSet
            Dim intcnt, k, Reccnt As Integer

            ' An empty hidden value skips all work, so the dropdowns keep their current state.
            If btnHidden.Value <> "" Then
                Ds1 = objTdll.FnXMLToDS(btnHidden.Value, "")
                SeleValues = Ds1
                ' Grid rows and table rows are matched by position. Table 0 needs at least as many
                ' rows as the grid has items, or Rows(intcnt) throws.
                For intcnt = 0 To datagrid1.Items.Count - 1 Step 1
                    If Ds1.Tables(0).Rows(intcnt)("CMPID") = SeleValues.Tables(0).Rows(intcnt)("CMPID") Then
                        ' FindControl runs on cell 1 of the row, so the dropdown must sit in that
                        ' cell's naming scope. Otherwise CType returns Nothing and setting Enabled
                        ' throws.
                        CType(datagrid1.Items(intcnt).Cells(1).FindControl("LBLChequesubmission"), DropDownList).Enabled = False
                    End If
                Next
            End If


        Catch Exp
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same as FnGridView, but the per-row comparison uses the Chequesubmission column instead of
    ''' CMPID.
    ''' </summary>
    Public Function FnGridView1()
        Dim Exp As Exception
        Try
            Dim Ds1 As DataSet
            Dim dr As DataRow
            Dim legaldr As DataRow
            Dim Dt As New DataTable
            Dim DtLeg As New DataTable
            Dim IDValue As New DataSet
            Dim tstvalues As New DataSet
            Dim SeleValues As New DataSet
            Dim intcnt, k, Reccnt As Integer

            If btnHidden.Value <> "" Then
                Ds1 = objTdll.FnXMLToDS(btnHidden.Value, "")
                SeleValues = Ds1
                For intcnt = 0 To datagrid1.Items.Count - 1 Step 1
                    If Ds1.Tables(0).Rows(intcnt)("Chequesubmission") = SeleValues.Tables(0).Rows(intcnt)("Chequesubmission") Then
                        CType(datagrid1.Items(intcnt).Cells(1).FindControl("LBLChequesubmission"), DropDownList).Enabled = False
                    End If
                Next
            End If
        Catch Exp
            Throw
        End Try
    End Function
    '-------------------------------------------------------------------------
    'FUNCTION NAME  : FnGetIt
    'DESCRIPTION    : Function to map to the screen called from the text-box
    '----------------vbCrLf---------------------------------------------------------
    Private Function FnGetIt()
        Try
            Dim StrPagetoCallInfo As String
            ' The typed screen code is upper-cased before lookup, so "ab1" and "AB1" resolve the
            ' same way.
            Dim StrPagetoCall As String = Request.Form("txtGetIt").ToUpper
            Dim CollPageInfo As New Collection

            ' FnGetItCommon returns Nothing when the code cannot be resolved. Focus then goes back
            ' to the text box and nothing else happens.
            CollPageInfo = objUIFunctions.FnGetItCommon(StrPagetoCall, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(CollPageInfo) Then
                SetFocus("txtGetIt")
                Exit Function
            Else
                Session("BtnTriggered") = "btnGetIt"
                ' -1 is the numeric form of True in VB, so this branch runs when the lookup
                ' reports values.
                If CollPageInfo("HasValues") = -1 Then
                    'Script to Call page with page as child
                    StrPagetoCallInfo = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = CollPageInfo("MnuId") + "|"
                    HdnPageQryStrVal.Value += CollPageInfo("ScreenId") + "|"
                    HdnPageQryStrVal.Value += CollPageInfo("MenuPath") + "|"
                    HdnPageQryStrVal.Value += CollPageInfo("AccessRights")

                    '#9724
                    Session.Item(CollPageInfo("ScreenId") & "CALLED") = CollPageInfo("ScrAcronym") + StrSeperator
                    Session.Item(CollPageInfo("ScreenId") & "CALLED") += CollPageInfo("ScrType") + StrSeperator
                    Session.Item(CollPageInfo("ScreenId") & "CALLED") += CollPageInfo("Mode") + StrSeperator
                    Session.Item(CollPageInfo("ScreenId") & "CALLED") += CollPageInfo("KeyFields")
                    ' The mode is also kept on its own under the "PrntTlBarAXN" key, so it can be
                    ' read without splitting the CALLED value.
                    Session.Item(CollPageInfo("ScreenId") & "PrntTlBarAXN") = CollPageInfo("Mode")
                    ' With SplitLength above 1, the EV and N types register PageType as a startup
                    ' script, so the page renders and the target opens from script; EV also sets
                    ' evScrType. Every other case redirects.
                    If CollPageInfo("SplitLength") > 1 Then
                        Select Case UCase(CollPageInfo("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", CollPageInfo("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", CollPageInfo("PageType"))
                            Case Else
                                Response.Redirect(CollPageInfo("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(CollPageInfo("PageType"), False)
                    End If
                    ' The redirect does not end the response, so restoring the saved value lets
                    ' the rest of the request use this page's own query values.
                    HdnPageQryStrVal.Value = StrPagetoCallInfo
                End If
            End If
        Catch Excp As Exception
            Throw
        End Try
    End Function


    'To change the value of a particular DS attributes.
    'Parameters not passes BY REF as it does not work thru function.
    '----------------vbCrLf---------------------------------------------------------
    Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim intCntr As Integer
        Dim OldVal As Object
        Try
            For intCntr = 0 To UBound(ColnEntVar)
                If ColnEntVar(intCntr).Item("NAME") = ItemName Then
                    OldVal = ColnEntVar(intCntr).Item("INNERTEXT")
                    ColnEntVar(intCntr).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intCntr).Add((OldVal + ItemValue), "INNERTEXT", Nothing, Nothing)
                    Else
                        ColnEntVar(intCntr).Add(ItemValue, "INNERTEXT", Nothing, Nothing)
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    '----------------vbCrLf---------------------------------------------------------
    Function FnRtnColValue(ByVal ItemName As String) As String
        Dim intCntr As Integer
        Dim intUBound As Integer
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                intUBound = UBound(ColnEntVar)
                For intCntr = 0 To intUBound
                    If ColnEntVar(intCntr).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intCntr).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    '----------------vbCrLf---------------------------------------------------------

    '------------------------------------------------------------------------------------------'
    '   Note        :-  Function to Check whether an Error Collection contains 
    '                   a particular type of Error or not.
    '   References  :-  None
    '   Parameters  :-  string StrXML     : Error XML
    '               :-  string MsgType    : Type of Error
    '   Return      :-  True     If MsgType Exist
    '               :-  False    If MsgType Not Exist
    '------------------------------------------------------------------------------------------'
    '----------------vbCrLf---------------------------------------------------------
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean

        Try
            Dim xmld As New XmlDocument()
            Dim xmlnod As XmlNode
            xmld.LoadXml(StrXML)
            xmlnod = xmld.SelectSingleNode("ERRMSG")
            Dim rowcnt As Integer = xmlnod.SelectNodes(MsgType).Count
            If rowcnt > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch Excp As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies BTNTYPE, DEFFOCUS and DEFEVENT from ERRMSG/MSGBOXSET into the ByRef arguments. A
    ''' missing child element makes Item return Nothing, and reading InnerText then throws.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim Node As XmlElement
            Node = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = Node.Item("BTNTYPE").InnerText
            StrDefFocus = Node.Item("DEFFOCUS").InnerText
            StrDefEvent = Node.Item("DEFEVENT").InnerText
            Node = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Button settings come from an explicit MSGBOXSET in StrRtnErrMsg when one exists. Otherwise
    ''' they depend on the action code. An action outside every listed case leaves the settings
    ''' empty.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim StrScript As String
        Dim StrBtnType As String
        Dim StrDefFocus As String
        Dim StrDefEvent As String
        Dim StrChildMsg As String
        Dim StrMesgFor As String
        Try
            Dim objXmlDoc As New XmlDocument()
            objXmlDoc.LoadXml(StrRtnErrMsg)

            Dim Node As XmlNode
            Node = objXmlDoc.SelectSingleNode("ERRMSG")
            If Node.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(objXmlDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' For C, A and E, a BRExceptions entry replaces MSGVALUE with resource
                        ' P038 and asks yes/no. Focus defaults to yes and the default event is no.
                        ' Without it, a plain OK box is shown.
                        If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    ' For CN with a child page, resource P039 is passed as the child message and both
                    ' defaults are yes.
                    Case "CN" 'Child Tab is Added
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

            ' And does not short-circuit, so FnGetTagValue runs for every action. Only E with an
            ' empty MSGVALUE skips the message; it calls FnRetriveFromDs instead and leaves
            ' ViewState unchanged.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' The raw XML is placed inside a single-quoted JavaScript string passed to
                ' FnDispMsg. The script tag stays open so the calls below can be appended before
                ' it is closed.
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & StrRtnErrMsg & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & StrChildMsg & "');"
                ' The screen type is taken from ViewState when set. Otherwise it is "Y" for a page
                ' with a child page and "N" for any other. It is written to HdnScrType and passed
                ' to the client call.
                If AfterTbAction And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) Then
                    If ViewState("ScrType") <> Nothing Then
                        StrMesgFor = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        StrMesgFor = "Y"
                    Else
                        StrMesgFor = "N"
                    End If
                    HdnScrType.Value = Trim(StrMesgFor)
                    StrScript = StrScript & "FnAfterTBaction('" & Trim(StrMesgFor) & "');"
                Else
                    ' On validation messages the toolbar goes back to the action saved in
                    ' ViewState("PreTBAction"). The client toolbar is then rebuilt for the same
                    ' screen type.
                    If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) Then
                        ToolTxt.Value = ViewState("PreTBAction")
                        If ViewState("ScrType") <> Nothing Then
                            StrMesgFor = ViewState("ScrType")
                        ElseIf blnHasChildPage Then
                            StrMesgFor = "Y"
                        Else
                            StrMesgFor = "N"
                        End If
                        HdnScrType.Value = Trim(StrMesgFor)
                        StrScript = StrScript & "objTB.Build('" & Trim(StrMesgFor) & "');objTB.fnChangeTBBtn('" & Trim(StrMesgFor) & "');"
                    End If
                End If
                StrScript = StrScript & "</SCRIPT>"
                ' Registered under the key "ErrorMsg"; a second registration with the same key in
                ' one request is ignored.
                RegisterStartupScript("ErrorMsg", StrScript)
                ' The final message XML, including any P038 substitution, is kept in ViewState so
                ' later postbacks can read it.
                ViewState.Item("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
End Class
