#Region " Imports "

Imports OM_LOANS.SecurityValue
Imports DAL_LOANS.SecurityValue

Imports System
Imports System.Data
Imports System.Math
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports WELNONOFRW
Imports TTDataAccess.DBQueryExec
Imports TTDataAccess
Imports TTDateWeb
Imports DAL_LOANS
Imports System.Drawing
Imports System.Web.HttpContext

Imports ClosedXML
Imports ClosedXML.Excel

#End Region

' *****************************************************************************
'Page Name          :   UL_LON_SecValue
' *****************************************************************************
Partial Public Class UL_LON_SecValue
    Inherits System.Web.UI.Page

#Region "Common Variables"

#End Region

#Region "Page Event - Functions Handlers"

#End Region

#Region " Controls "

#End Region

#Region " Page Init - Functions "

    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)

            'User Id
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", , )
            ColnEntVar(0).Add("evUsrId", "NAME", , )

            'User Status
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", , )
            ColnEntVar(1).Add("evJobRole", "NAME", , )

            'Log Date
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", , )
            ColnEntVar(2).Add("evLogDt", "NAME", , )

            'Log Time
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", , )
            ColnEntVar(3).Add("evLogTime", "NAME", , )


            'Menu Id
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.menuId), "INNERTEXT", , )
            ColnEntVar(4).Add("evMnuId", "NAME", , )


            'Screen Id
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.screenId), "INNERTEXT", , )
            ColnEntVar(5).Add("evScrId", "NAME", , )

            'Operation Name
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT", , )
            ColnEntVar(6).Add("evOprtnTag", "NAME", , )

            'Record Status
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", , )
            ColnEntVar(7).Add("evRecStatus", "NAME", , )

            'Task Name
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", , )
            ColnEntVar(8).Add("evTaskName", "NAME", , )

            'Branch Id
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )
            ColnEntVar(9).Add("evBrId", "NAME", , )

            'Branch Name
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )
            ColnEntVar(10).Add("evBrName", "NAME", , )

            'Business Date
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )
            ColnEntVar(11).Add("evBusnsDt", "NAME", , )

            'Branch Country Id
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )
            ColnEntVar(12).Add("evBrCyId", "NAME", , )

            'Branch Default Language Id
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )

            'Screen Access Rights
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.accessrights), "INNERTEXT", , )
            ColnEntVar(14).Add("evAccessRights", "NAME", , )

            'Date Time
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )
            ColnEntVar(15).Add("evDateTime", "NAME", , )

            'User Browser Language
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )

            'Unique ID
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", , )
            ColnEntVar(17).Add("evGenUniqueID", "NAME", , )

            'OM Special Values  
            '                             count:  |   0 |    1 |   2 | ..... | n
            '           is fix for all types, 
            '                             syntax: "Value0" & "|" & "Value1" & "|" & "Value2" & "|" & ..... & "Value n"
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", , )
            ColnEntVar(18).Add("evOMSplValue", "NAME", , )

            'OM Session Values  
            '                             count:  |   0 |    1 |   2 | ..... | n
            '           is fix for all types, 
            '                             syntax: "Value0" & "|" & "Value1" & "|" & "Value2" & "|" & ..... & "Value n"
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", , )
            ColnEntVar(19).Add("evOMSessionValue", "NAME", , )

            'Company Name
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", , )
            ColnEntVar(20).Add("evCmpName", "NAME", , )

            'Rec Modified Status
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", , )
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", , )

            'Modified By
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", , )
            ColnEntVar(22).Add("evModifiedBy", "NAME", , )

            'Modified Date
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", , )
            ColnEntVar(23).Add("evModifiedDate", "NAME", , )

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcBtnUp()
        Try

            Dim DsUp As New DataSet
            DsUp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.screenId) + Session("evUsrId") + DateAndTime.Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.menuId), Session("evUsrId"), Session("evJobRole"))
            If DsUp.Tables.Count > 0 Then
                Dim DrUp As DataRow = DsUp.Tables(0).Rows(0)
                Dim AspPg As String
                Dim MnuTyp As String
                Dim ActlLink As String
                Dim StrTmp As String
                StrTmp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DrUp("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrUp("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrUp("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrUp("AccessRights"), "String").Trim

                AspPg = FnChkDBNull(DrUp("link"), "String").Trim
                MnuTyp = FnChkDBNull(DrUp("MnuType"), "String").Trim

                If MnuTyp = "M" Then
                    ActlLink = AspPg
                Else
                    ActlLink = AspPg & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.accessrights) _
                    & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.menuId) _
                    & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.screenId) _
                    & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.menuPath)
                End If
                HdnPageQryStrVal.Value = StrTmp
                DrUp = Nothing
                Dim BtnUpscript As String
                BtnUpscript = "<SCRIPT language='javascript'>FnLinkUp('" & ActlLink & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", BtnUpscript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Try
            Dim DsClose As New DataSet
            DsClose = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.screenId) + Session("evUsrId") + DateAndTime.Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.menuId), Session("evUsrId"), Session("evJobRole"))
            If DsClose.Tables.Count > 0 AndAlso DsClose.Tables(0).Rows.Count > 0 Then
                Dim DrClose As DataRow = DsClose.Tables(0).Rows(0)
                Dim AspPg As String
                Dim MnuTyp As String
                Dim ActlLink As String
                Dim StrTmp As String
                StrTmp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DrClose("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrClose("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrClose("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrClose("AccessRights"), "String").Trim

                AspPg = FnChkDBNull(DrClose("link"), "String").Trim
                MnuTyp = FnChkDBNull(DrClose("MnuType"), "String").Trim

                If MnuTyp = "M" Then
                    ActlLink = AspPg
                Else
                    ActlLink = AspPg & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.accessrights) _
                    & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.menuId) _
                    & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.screenId) _
                    & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.menuPath)
                End If
                HdnPageQryStrVal.Value = StrTmp
                DrClose = Nothing
                Dim BtnClsscript As String
                BtnClsscript = "<SCRIPT language='javascript'>FnLinkUp('" & ActlLink & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", BtnClsscript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.screenId)

            If Session(ScrId + "EntColl") Is Nothing Then
                Session.Add(ScrId + "EntColl", ColnEntVar)
            Else
                Session(ScrId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.screenId)
            If Session(ScrId + "EntColl") IsNot Nothing Then
                ColnEntVar = Session(ScrId + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.screenId)
            If Session(ScrId + "Dsflds") Is Nothing Then
                Session.Add(ScrId + "Dsflds", dsFlds)
            Else
                Session(ScrId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.screenId)
            If Session(ScrId + "Dsflds") IsNot Nothing Then
                dsFlds = Session(ScrId + "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcRefreshSessions()
        Try
            'Refresh language
            If IsNothing(Session("evUsrBrwLang")) = False Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            'Refresh Business Date
            tdBusDt.InnerText = Session("evBusnsDt")

            'Refresh System Date
            sbDatePnl.InnerText = Now.Date

            FnRecModifyStatus(False)

        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.menuId)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.screenId)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, QrSr.menuPath)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            'Refresh User and Job Description
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcDraftAction()
        Try
            Dim FrmVal As Object
            'Get the values entered by User on Screen
            FrmVal = FnSaveValues()
            If FrmVal <> "-1" Then
                'If any error in usercontrol values, show the error message
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                'Fill the Values entered by User on screen to Dataset. 
                FnRetriveFromDs()
                'Copy all dynamic changes to Hidden Variable and sent to control library
                'to generate audit trial while On Approve and On Reject
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                'Clear button has been clicked, so update value in Viewstate
                Me.ViewState("ClrKeyFlds") = True
                'Clear button has been clicked, so update value in Viewstate
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        Try
            Dim HistVal As Object

            'Get the values stored in Database
            HistVal = FnGetHistoryValues()
            If HistVal <> "-1" Then
                'If problem in fetching values from database
                'Show the error message
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                'Write the values to Dataset
                FnRetriveFromDs()
                'Copy all dynamic changes to Hidden Variable and sent to control library
                'to generate audit trial while On Approve and On Reject
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                'Clear button has been clicked, so update value in Viewstate
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                'Enable all buttons
                FnEnableBtnCtls(True)
                'Focus set to the first control in the page
                SetFocus("txtGetIt")
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        Try
            Dim DrftVal As Object

            'Get the values stored in Database
            DrftVal = FnGetDraftValues()
            If DrftVal <> "-1" Then
                'If problem in fetching values from database
                'Show the error message
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                'Write the values to Dataset
                FnRetriveFromDs()
                'Copy all dynamic changes to Hidden Variable and sent to control library
                'to generate audit trial while On Approve and On Reject
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                'Clear button has been clicked, so update value in Viewstate
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                'Enable all buttons
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGetUnauthorised()
        Try
            Dim DrftVal As Object

            'Get the values stored in Database
            DrftVal = FnGetUnauthorised()
            If DrftVal <> "-1" Then
                'If problem in fetching values from database
                'Show the error message
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                'Write the values to Dataset
                FnRetriveFromDs()
                'Copy all dynamic changes to Hidden Variable and sent to control library
                'to generate audit trial while On Approve and On Reject
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                'Clear button has been clicked, so update value in Viewstate
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                'Keep all Key fields disabled
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                'Enable all buttons
                FnEnableBtnCtls(True)
                'Focus set to the first control in the page
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try

    End Sub


    Private Sub ProcApprovalAction()
        Try
            Dim FrmVal As Object
            'Get the values entered by User on Screen
            FrmVal = FnSaveValues()
            If FrmVal <> "-1" Then
                'If any error in usercontrol values, show the error message
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                'Fill the Values entered by User on screen to Dataset. 
                FnRetriveFromDs()
                'Copy all dynamic changes to Hidden Variable and sent to control library
                'to generate audit trial while On Approve and On Reject
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                'Clear button has been clicked, so update value in Viewstate
                Me.ViewState("ClrKeyFlds") = True
                'Clear button has been clicked, so update value in Viewstate
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If

        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcRejectAction()
        Try
            Dim FrmVal As Object
            'Get the values entered by User on Screen
            FrmVal = FnSaveValues()
            If FrmVal <> "-1" Then
                'If any error in usercontrol values, show the error message
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                'Fill the Values entered by User on screen to Dataset. 
                FnRetriveFromDs()
                'Copy all dynamic changes to Hidden Variable and sent to control library
                'to generate audit trial while On Approve and On Reject
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                'Clear button has been clicked, so update value in Viewstate
                Me.ViewState("ClrKeyFlds") = True
                'Clear button has been clicked, so update value in Viewstate
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try

    End Sub
    Private Sub ProcConfirmAction()
        Try
            Dim FrmVal As Object
            'Get the values entered by User on Screen
            FrmVal = FnSaveValues()
            If FrmVal <> "-1" Then
                'If any error in usercontrol values, show the error message
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                'Fill the Values entered by User on screen to Dataset. 
                FnRetriveFromDs()
                'Copy all dynamic changes to Hidden Variable and sent to control library
                'to generate audit trial while On Approve and On Reject
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                'Clear button has been clicked, so update value in Viewstate
                Me.ViewState("ClrKeyFlds") = True
                'Clear button has been clicked, so update value in Viewstate
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Try
            Dim ExecVal As Object

            'Get the values entered by User on Screen
            ExecVal = FnExecuteValues()

            If ExecVal <> "-1" Then
                'If authority does not have permission to approve, show error message
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                HdnErrMsgTxt.Value = "-1"
                'Show Message from Server which is controlled by Approval Hidden Variable
                FnShowMsgPage("E", True)
            End If


        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcPrintAction()

        Try
            Dim FrmVal As Object
            'Get the values entered by User on Screen
            FrmVal = FnPrintValues()
            If FrmVal <> "-1" Then
                'If any error in usercontrol values, show the error message
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                Dim drprint As DataRow
                drprint = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(CStr(drprint("URL")))
                drprint = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()

        Try
            Dim DelVal As Object
            'Get the values entered by User on Screen
            DelVal = FnDeleteValues()
            If DelVal <> "-1" Then
                'If any error in usercontrol values, show the error message
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                'Fill the Values entered by User on screen to Dataset. 
                FnRetriveFromDs()
                'Copy all dynamic changes to Hidden Variable and sent to control library
                'to generate audit trial while On Delete
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If

        Catch
            Throw
        End Try
    End Sub

#End Region


End Class
