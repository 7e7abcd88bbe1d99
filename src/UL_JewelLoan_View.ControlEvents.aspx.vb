Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Resources
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTComboFill
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.OM_Loans
Imports WELNONO.SAM
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.DAL_WELNONO
Imports DAL_LOANS.DALFuncObjects

Partial Public Class UL_JewelLoan_View
    Inherits System.Web.UI.Page


#Region "Global Private Variables that can be used on this part of partial class"
    'Seperation for the Message retrieved from DB
    'To get the Language used
    'Dataset which gets the XML file for Data access
    'Error message format
    'To Bypass the override
    'String having the return error message after processing steps
    'String to act as Caption for the First Grid in Details XML
    'To Store the XML schema for the second grid in Details XML
    'Collection to store the fields to be configured
    'Object having Audit Trail Manipulate Functions
    'Object having SAM Manipulate Functions
    'Object for Properties
    'Object for XML Msg Functions
    'Object for OM MainPage Class
    'Collection objects to hold the entity and attribute names
    'Variable to hold the Screen Type
    'Object for the error handler
    'Variable to hold whether the view is child or normal
    'Variable to hold whether any child view for the current view
    'Variable to hold which open page button is clicked
    'Variable to hold which Add page button is clicked

#End Region

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim RtnVal As Object = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If RtnVal <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                'Funtion to retrieve and assign session values back to Collection 
                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim StrForScript As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", StrForScript)
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            'TO Handle GHU on Form Load
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    'Publishes the error message to user and is not hidden to how it works, is always an information to the user
    'Cases handled here
    '2. ToolbarActions - Save CopyTo Save the record, access BR Warnings and not Exceptions
    '4. ToolbarActions - Process CopyTo Process after Override
    '5. ToolbarActions - Process CopyTo Post Save on Process
    'btnHdnErrMsg
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            'Used to denote the Cancel, Process, etc actions after processing the current action by the user
            Dim IsRedirect As Boolean = False
            Dim StrOvrRidMode As String = HdnErrMsgvalue.Value

            If StrOvrRidMode = "Y" And FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("BRExceptions")) Then
                blnAllowOverride = True
                'To Force Redirect 
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            ElseIf ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage = True Then
                    'Close only the child pop-pup window.So Sending the qrystring value "BtnUp"
                    Session("BtnTriggered") = "BtnUp"
                End If
                ViewState("IsFromPostBack") = "False"

                Dim StrScrPtr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                Session(StrScrPtr & "EntColl") = Nothing
                Session(StrScrPtr & "Dsflds") = Nothing
            Else
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    Dim ArrFrmEvents As String()
                    ArrFrmEvents = ViewState("IsFromEvent").Split("#")
                    Select Case ArrFrmEvents.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = ArrFrmEvents(0)
                        Case 2
                            ViewState("IsFromEvent") = ArrFrmEvents(0)
                            SetFocus(ArrFrmEvents(1))
                    End Select
                End If

                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("Process")) Then
                            If StrOvrRidMode = "N" Then
                                IsRedirect = True
                            ElseIf blnHasChildPage = True Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                    FnRetriveFromDs()

                    If IsRedirect = True Then
                        'To Force Redirect 
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                        'To Force Redirect during Basic View query-reset
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        FnToolbarActions(ViewState("PreTBAction"), True)
                    End If
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()

                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload

        Try
            'Public Page variables for the class
            objOMan = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            objErr = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = False
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing
            objAudTrl = Nothing
            objSecurity = Nothing
            ObjWELNONO = Nothing
            objXmlMsg = Nothing
            ObjOmMgr = Nothing
            ColnEntVar = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    '---------------------------------------------------------------------------------------------------------
    ' Procedure Name        :   BTNAddress_ServerClick
    ' Purpose               :   To Handle  fire server event in DetBTNADDRESS-Group button Control 
    '------------------------------------------------------------------------------------------------------------
    Private Sub BTNAddress_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNAddress.ServerClick
        Try
            BTNAddress.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim RtnVal As Object = FnUIEventRtnFuncs("BTNADDRESS", "ServerClick")

            If RtnVal <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNAddress"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds) ''part of button Event processing

            Else
                FnRetriveFromDs()
                HDNAddressHdn.Value = FnChangeAttribute(HDNAddressHdn.Value)
                FnAssgnSessValFrmOM()  ''Assign Session comes from OM Layer
                'Funtion to retrieve and assign session values back to Collection 
                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim StrForScript As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("BTNADDRESS", StrForScript)
                End If
                SetFocus("BTNADDRESS") ''To ReFocus to the win_open button
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------------------
    ' Procedure Name        :   BTNInterestParameter_ServerClick
    ' Purpose               :   To Handle  fire server event in DetBTNInterestParameter-Group button Control 
    '------------------------------------------------------------------------------------------------------------
    Private Sub BTNInterestParameter_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNInterestParameter.ServerClick
        Try
            BTNInterestParameter.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim RtnVal As Object = FnUIEventRtnFuncs("BTNInterestParameter", "ServerClick")

            If RtnVal <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNInterestParameter"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds) ''part of button Event processing

            Else
                FnRetriveFromDs()
                HDNIntParam.Value = FnChangeAttribute(HDNIntParam.Value)
                FnAssgnSessValFrmOM()  ''Assign Session comes from OM Layer
                'Funtion to retrieve and assign session values back to Collection 
                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim StrForScript As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("BTNInterestParameter", StrForScript)
                End If
                SetFocus("BTNInterestParameter") ''To ReFocus to the win_open button
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------------------
    ' Procedure Name        :   BTNInterestRate_ServerClick
    ' Purpose               :   To Handle  fire server event in DetBTNInterestRate-Group button Control 
    '------------------------------------------------------------------------------------------------------------
    Private Sub BTNInterestRate_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNInterestRate.ServerClick
        Try
            BTNInterestRate.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim RtnVal As Object = FnUIEventRtnFuncs("BTNInterestRate", "ServerClick")

            If RtnVal <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNInterestRate"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds) ''part of button Event processing

            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()  ''Assign Session comes from OM Layer
                'Funtion to retrieve and assign session values back to Collection 
                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim StrForScript As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("BTNInterestRate", StrForScript)
                End If
                SetFocus("BTNInterestRate") ''To ReFocus to the win_open button
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub procInitEntVar()
        Try
            'Get the Field names from the inline page variables
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")
            'StrBrId
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")
            ColnEntVar(12) = New Collection
            'StrBrCurCode
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")
            ColnEntVar(13) = New Collection
            'StrBrDefLanguage
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")
            'StrAccessRight
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")
            'StrUsrLngge
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            'evGenUniqueID
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")
            'evOMSplValue
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")
            'evOMSessionValue
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")
            'evCmpName
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")
            'evRecModifiedStatus
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")
            'evModifiedBy
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")
            'evModifiedDate
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
