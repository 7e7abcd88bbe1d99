#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient

Imports WELNONOFRW

Imports ClosedXML
Imports ClosedXML.Excel
#End Region

Partial Public Class UL_AcctPayOutsDetl_View
    Inherits System.Web.UI.Page

#Region "Dictionary objects(AccessKey,P1 Data,C1 Data,Multiple Display Data,Filter data,Combo binding data Dictionaries)"
#End Region

#Region "Event handlers"
    ''' <summary>
    ''' Handles the postback from the hidden error-message button. The answer the client leaves in
    ''' HdnErrMsgvalue decides the outcome: a business-rule exception can be overridden, a deferred
    ''' up-navigation can finish, or the screen can return to its previous toolbar action.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick

        Try
            ' Set only when the user answers "N" to a Process message during a "C" action; the
            ' code below then cancels instead of restoring the earlier action.
            Dim blnProcesFromClient As Boolean = False
            Dim strOprnMessagevalue As String = HdnErrMsgvalue.Value
            ' "Y" means the user accepted the message. The previous toolbar action is rerun with
            ' blnAllowOverride set only when the stored error text has the BRExceptions type. Both
            ' sides are upper-cased, so the letter case of the stored text does not matter.
            If (strOprnMessagevalue = "Y") And FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("BRExceptions")) Then
                blnAllowOverride = True
                ' The evOprtnTag entry is set back to the action saved before the message, so
                ' FnToolbarActions repeats the same operation as the first attempt.
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                ' Clearing the answer stops a later postback from replaying the override.
                HdnErrMsgvalue.Value = ""
            Else
                ' IsFromPostBack is compared with the string "True". It marks an up-navigation
                ' that was held back until the message was answered.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        ' BtnTriggered is recorded in the session only when this page runs as a
                        ' child page.
                        Session("BtnTriggered") = "BtnUp"
                    End If

                    ' Reset before leaving, so a later message postback does not navigate again.
                    Me.ViewState("IsFromPostBack") = "False"
                    Dim strScrId As String
                    strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                    ' Removing both per-screen entries makes GetEntColFrmStorage rebuild the
                    ' environment collection through procInitEntVar. It also stops
                    ' GetDsfldsFrmSession from handing back the old field dataset for this screen
                    ' id.
                    Session(strScrId & "EntColl") = Nothing
                    Session(strScrId & "Dsflds") = Nothing

                    Exit Sub
                ElseIf Not IsNothing(Me.ViewState("IsFromEvent")) Then

                    ' IsFromEvent may carry a control id after a "#". For example, "True#txtAmt"
                    ' leaves "True" in view state and moves focus to txtAmt. With more than two
                    ' parts, the stored value is left unchanged.
                    Dim arr As String() = Me.ViewState("IsFromEvent").Split("#")
                    Select Case arr.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = arr(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = arr(0)
                            SetFocus(arr(1))
                    End Select
                End If


                ' When no event is pending, the screen is reloaded and put back into the toolbar
                ' action held in PreTBAction.
                If Me.ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        ' Applies only to a "C" toolbar action whose returned message has the
                        ' Process type.
                        If FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("Process")) Then
                            If strOprnMessagevalue = "N" Then
                                blnProcesFromClient = True
                            Else
                                ' Any answer other than "N", on a page with a child page, saves
                                ' the current operation tag in OprtnTagTemp and switches the
                                ' pending action to "M".
                                If blnHasChildPage = True Then
                                    Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    Me.ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If
                    ' Screen data is reloaded before the action tag is applied again.
                    FnRetriveFromDs()
                    If blnProcesFromClient Then
                        ' The cancel path sets "Z" first, so ProcCancelAction and the restore
                        ' steps below all see the same action.
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf (StrScrType = "V" And Me.ViewState("PreTBAction") = "V") Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                    ' The common restore runs on every branch: the operation tag, ToolTxt and the
                    ' modify status all return to whatever PreTBAction now holds.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' With an event pending, only the flag is consumed, so the next message
                    ' postback takes the restore path.
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            ' A failure is published and turned into a message in the current language. The
            ' message is stored as TTErrMsg in the session, and the browser is redirected to the
            ' shared error page.
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Drops page-level references when the request ends. Setting blnAllowOverride and
    ''' blnHasChildPage to Nothing gives them their default value, False.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            objOMan = Nothing  'Om Manager class is set to nothing
            objTdll = Nothing  'Tdll object is set to nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing 'Seperator string value is set to nothing
            objErr = Nothing    'Err object is set to nothing
            strlang = Nothing   'lang value is set to nothing
            dsXML = Nothing 'Xml dataset is set to nothing
            StrErrMsg = Nothing  'Err Msg is set to nothing
            blnAllowOverride = Nothing
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing 'Screen fields dataset is set to nothing
            objAudTrl = Nothing 'AuditTrl object is set to nothing
            objSecurity = Nothing 'Security dataset object is set to nothing
            ObjWELNONO = Nothing 'WELNONO object is set to nothing
            objXmlMsg = Nothing 'XmlMsg dataset object is set to nothing
            ObjOmMgr = Nothing
            ColnEntVar = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Procedures"
    ''' <summary>
    ''' Builds ColnEntVar as 24 environment entries at indices 0 to 23. Each entry is a Collection
    ''' holding the value under the key "INNERTEXT" and the variable name under the key "NAME", so
    ''' both can be read by key. Values come from the session, from fields of HdnPageQryStrVal read
    ''' through FnRetPageHdnVal, or start as empty strings.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)

            'member variable initialisation
            'This list having Envirnment variable information
            ColnEntVar(0) = New Collection
            ' The Collection.Add arguments are Item, Key, Before and After. A missing session
            ' value is stored as Nothing.
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(0).Add("evUsrId", "NAME", Nothing, Nothing)

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(1).Add("evJobRole", "NAME", Nothing, Nothing)

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(2).Add("evLogDt", "NAME", Nothing, Nothing)

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(3).Add("evLogTime", "NAME", Nothing, Nothing)

            ColnEntVar(4) = New Collection
            ' The menu id, screen id and access rights come from the page's hidden query-string
            ' value, not from the session.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(4).Add("evMnuId", "NAME", Nothing, Nothing)

            '* Screen Id passing to ColnEntVar
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(5).Add("evScrId", "NAME", Nothing, Nothing)

            ColnEntVar(6) = New Collection
            ' The operation tag starts as "Z". The message handler later changes this entry by
            ' name through FnChangeColValues.
            ColnEntVar(6).Add("Z", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(6).Add("evOprtnTag", "NAME", Nothing, Nothing)

            '* Empty Record Status passing to ColnEntVar
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(7).Add("evRecStatus", "NAME", Nothing, Nothing)

            '* Empty  TaskName Session to ColnEntVar
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(8).Add("evTaskName", "NAME", Nothing, Nothing)

            '* Branch Code passing  to ColnEntVar
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(9).Add("evBrId", "NAME", Nothing, Nothing)

            '* Branch Name passing  to ColnEntVar
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(10).Add("evBrName", "NAME", Nothing, Nothing)

            '* Business Date passing to ColnEntVar
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(11).Add("evBusnsDt", "NAME", Nothing, Nothing)

            '* Branch Currency Code passing to ColnEntVar
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(12).Add("evBrCyId", "NAME", Nothing, Nothing)

            '* Branch Default Language Id passing to ColnEntVar
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(13).Add("evBrDefLangId", "NAME", Nothing, Nothing)


            '* Business Access rights passing  to ColnEntVar
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(14).Add("evAccessRights", "NAME", Nothing, Nothing)

            '* Branch Process date passing to ColnEntVar
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(15).Add("evDateTime", "NAME", Nothing, Nothing)

            '* * User Browser Language passing to  ColnEntVar(16)
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", Nothing, Nothing)

            '* * Unique ID passing to  ColnEntVar(17)
            ColnEntVar(17) = New Collection
            ' The ASP.NET session id serves as evGenUniqueID, so the value stays the same for
            ' every request in one session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", Nothing, Nothing)
            ColnEntVar(17).Add("evGenUniqueID", "NAME", Nothing, Nothing)

            '* * * *Session USERNAME varible
            ColnEntVar(18) = New Collection

            ColnEntVar(18).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(18).Add("evOMSplValue", "NAME", Nothing, Nothing)

            '* * * *Session  varible
            ColnEntVar(19) = New Collection

            ColnEntVar(19).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(19).Add("evOMSessionValue", "NAME", Nothing, Nothing)
            'Add Company Name
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(20).Add("evCmpName", "NAME", Nothing, Nothing)

            '* Empty  record_modified_status Session to ColnEntVar
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", Nothing, Nothing)

            '* Empty  modified_by Session to ColnEntVar
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(22).Add("evModifiedBy", "NAME", Nothing, Nothing)

            '* Empty  modified_date Session to ColnEntVar
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(23).Add("evModifiedDate", "NAME", Nothing, Nothing)
        Catch

            ' A bare Throw keeps the original stack trace for the caller's handler.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the parent menu entry for the current menu and screen, then registers a startup
    ''' script that calls the client function FnLinkUp with the target URL.
    ''' </summary>
    Private Sub ProcBtnUp()
        Try
            Dim objDS As DataSet
            Dim strUrl As String
            Dim strTarget As String
            Dim strMnuType As String
            Dim strClientScrpt As String
            objDS = New DataSet
            ' The first argument joins the screen id, the user id and the time of day, so the
            ' value differs from call to call.
            objDS = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))

            If objDS.Tables.Count > 0 Then
                Dim objDR As DataRow = objDS.Tables(0).Rows(0)
                Dim strTemp As String
                ' HdnPageQryStrVal is briefly replaced with the target row as
                ' "MId|ScrId|MenuPath|AccessRights", so FnRetPageHdnVal reads the target's values
                ' while the URL is built. The saved value is put back afterwards, so this page
                ' keeps its own context.
                strTemp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(objDR("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDR("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDR("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDR("AccessRights"), "String").Trim
                strUrl = FnChkDBNull(objDR("link"), "String").Trim
                strMnuType = FnChkDBNull(objDR("MnuType"), "String").Trim
                ' A menu of type "M" uses its link as is. Any other type gets parameters appended;
                ' for example, link "X.aspx" becomes "X.aspx?ACR=…&MID=…&SCR=…&MPT=…", filled from
                ' the target row.
                If strMnuType = "M" Then
                    strTarget = strUrl
                Else
                    strTarget = strUrl & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = strTemp
                objDR = Nothing
                strClientScrpt = "<SCRIPT language='javascript'>" & "FnLinkUp('" & strTarget & "')</SCRIPT>"
                ' A startup script registered under the key "UpMenu" is emitted once per request;
                ' a second registration with the same key adds nothing.
                RegisterStartupScript("UpMenu", strClientScrpt)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as ProcBtnUp, but takes the row from FnGetTopMenuDetl and registers
    ''' the script under "CloseMenu".
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim objDS As DataSet
            Dim strUrl As String
            Dim strTarget As String
            Dim strMnuType As String
            Dim strClientScrpt As String
            objDS = New DataSet
            objDS = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))

            If objDS.Tables.Count > 0 Then
                Dim objDR As DataRow = objDS.Tables(0).Rows(0)
                Dim strTemp As String
                strTemp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(objDR("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDR("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDR("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDR("AccessRights"), "String").Trim
                strUrl = FnChkDBNull(objDR("link"), "String").Trim
                strMnuType = FnChkDBNull(objDR("MnuType"), "String").Trim
                If strMnuType = "M" Then
                    strTarget = strUrl
                Else
                    strTarget = strUrl & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = strTemp
                objDR = Nothing
                strClientScrpt = "<SCRIPT language='javascript'>" & "FnLinkUp('" & strTarget & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strClientScrpt)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Stores ColnEntVar in the session under the screen id plus "EntColl". Different screens in
    ''' one session therefore keep separate copies, and later postbacks of this screen can reuse it.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Restores ColnEntVar from the session for this screen id. When nothing is stored, it rebuilds
    ''' the collection through procInitEntVar from the current session values.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId & "EntColl") IsNot Nothing Then
                ColnEntVar = Session(strScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Saves dsFlds under the screen id plus "Dsflds"; whichever branch runs, the key ends up
    ''' holding the current dataset.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' When no dataset is stored for this screen, dsFlds keeps whatever value it already has.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId & "Dsflds") IsNot Nothing Then
                dsFlds = Session(strScrId & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes values that are needed on every request from the session and the query string.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            ' The browser language wins over the branch default language whenever it is present;
            ' an empty string still counts as present.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")
            ' The status panel shows the server's current date, while the business date comes from
            ' the session.
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)

            ' SCRTYP sets StrScrType, which the message handler checks for "V" screens.
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Fills the hidden ids and the header labels for the current menu and screen.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            ' Bank and branch names are joined with a hyphen.
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            ' Shows the user id followed by the job role in brackets, for example "u1[ADMIN]".
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch
            Throw
        End Try
    End Sub
#End Region


End Class
