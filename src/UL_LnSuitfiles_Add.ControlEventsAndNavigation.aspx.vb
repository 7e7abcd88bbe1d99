Imports System.Web
Imports System.Web.Security
Imports System.Security.Cryptography
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONO.DAL_WELNONO
Imports WELNONO.OM_Loans
Imports WELNONO.SAM

Partial Public Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page
   ' declaration of inner and outer control
#Region " InitialiseEntVariable"
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", , )
            ColnEntVar(0).Add("evUsrId", "NAME", , )
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", , )
            ColnEntVar(1).Add("evJobRole", "NAME", , )
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", , )
            ColnEntVar(2).Add("evLogDt", "NAME", , )
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", , )
            ColnEntVar(3).Add("evLogTime", "NAME", , )
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(fnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", , )
            ColnEntVar(4).Add("evMnuId", "NAME", , )
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(fnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", , )
            ColnEntVar(5).Add("evScrId", "NAME", , )
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT", , )
            ColnEntVar(6).Add("evOprtnTag", "NAME", , )
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", , )
            ColnEntVar(7).Add("evRecStatus", "NAME", , )
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", , )
            ColnEntVar(8).Add("evTaskName", "NAME", , )
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )
            ColnEntVar(9).Add("evBrId", "NAME", , )
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )
            ColnEntVar(10).Add("evBrName", "NAME", , )
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )
            ColnEntVar(11).Add("evBusnsDt", "NAME", , )
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )
            ColnEntVar(12).Add("evBrCyId", "NAME", , )
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(fnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", , )
            ColnEntVar(14).Add("evAccessRights", "NAME", , )
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )
            ColnEntVar(15).Add("evDateTime", "NAME", , )
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", , )
            ColnEntVar(17).Add("evGenUniqueID", "NAME", , )
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", , )
            ColnEntVar(18).Add("evOMSplValue", "NAME", , )
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", , )
            ColnEntVar(19).Add("evOMSessionValue", "NAME", , )
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", , )
            ColnEntVar(20).Add("evCmpName", "NAME", , )
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", , )
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", , ) 'The NAME field of ColnEntVar Collection remains the same as that of Node of EntVar prpprty of QryObject for Add Operation Procedures
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", , )
            ColnEntVar(22).Add("evModifiedBy", "NAME", , ) 'The NAME field of ColnEntVar Collection remains the same as that of Node of EntVar prpprty of QryObject for Add Operation Procedures
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", , )
            ColnEntVar(23).Add("evModifiedDate", "NAME", , ) 'The NAME field of ColnEntVar Collection remains the same as that of Node of EntVar prpprty of QryObject for Add Operation Procedures
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region "PageLoad"
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = Nothing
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
            objOMan = Nothing
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch Ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
#End Region
    Private Sub ProcBtnUp()
        Dim dsMenu As DataSet
        Dim strurl, _
            strMnuType, _
            strMsg, strTmp As String
        Try
            dsMenu = New DataSet
            dsMenu = ObjOmMgr.FnGetUpMenuDetl(fnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                                              fnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                              Session("evUsrId"), _
                                              Session("evJobRole"))
            If dsMenu.Tables.Count > 0 Then
                With dsMenu.Tables(0).Rows(0)
                    strTmp = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = fnChkDBNull(.Item("MId"), "String").Trim() + "|"
                    HdnPageQryStrVal.Value += fnChkDBNull(.Item("ScrId"), "String").Trim() + "|"
                    HdnPageQryStrVal.Value += fnChkDBNull(.Item("MenuPath"), "String").Trim() + "|"
                    HdnPageQryStrVal.Value += fnChkDBNull(.Item("AccessRights"), "String").Trim()
                    strurl = fnChkDBNull(.Item("link"), "String").Trim()
                    strMnuType = fnChkDBNull(.Item("MnuType"), "String").Trim()
                    If strMnuType = "M" Then
                        strurl = strurl
                    Else
                        strurl = strurl + "?ACR=" + fnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + fnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + fnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + fnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strTmp 'retains the qry string value
                End With
                strMsg = "<SCRIPT language='javascript'>FnLinkUp('" + strurl + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strMsg)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#Region "eventhandlers"
    Private Sub btnChildMnu_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChildMnu.ServerClick
        Dim strScript As String
        Dim i As Integer
        Dim strParams As String
        Dim arrParams As String()
        Try
            Session(fnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Me.ToolTxt.Value.Trim
            Session("PrntIDs") = fnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "|" + fnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ProcAsgnKeyFldValToSes()
            FnAssignToDataset()
            FnAsgnSessionVar() 'To store key values in session
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            arrParams = FnSplit(Me.HDNCommon.Value, "|")
            strParams = "FnOpenWindow("
            For i = 0 To arrParams.Length - 1
                If i = arrParams.Length - 1 Then
                    strParams = strParams + "'" + HttpUtility.JavaScriptStringEncode(arrParams(i)) + "')"
                Else
                    strParams = strParams + "'" + HttpUtility.JavaScriptStringEncode(arrParams(i)) + "',"
                End If
            Next
            Me.HDNCommon.Value = ""
            strScript = "<SCRIPT language='javascript'>" + strParams + "</SCRIPT>"
            RegisterStartupScript("OpenChildPage", strScript)
        Catch Ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
	
    Private Sub TXTCusID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTCusID.TextChanged
        Dim objResult As Object
        Dim strMsg As String
        Try
            TXTCusID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            objResult = FnUIEventRtnFuncs("TXTCusID", "TextChanged")
            If objResult <> "-1" Then
                Me.ViewState.Add("IsFromEvent", "True#TXTCusID")
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM() 'The function to set values returned by OM layer (accessed using FnRtnColValue) to the current page's session variables using the object of dataset returned by OM layer
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTCusID", strMsg)
            End If
            SetFocus("TXTCusID")
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
    Private Sub BTNADDRESS_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNADDRESS.ServerClick
        Dim objResult As Object
        Dim strMsg As String
        Try
            BTNADDRESS.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objResult = FnUIEventRtnFuncs("BTNADDRESS", "ServerClick")
            If objResult <> "-1" Then
                Me.ViewState.Add("IsFromEvent", "True#BTNADDRESS")
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            Me.HDNAddressHdn.Value = Me.FnChangeAttribute(Me.HDNAddressHdn.Value)
            FnAssgnSessValFrmOM() 'The function to set values returned by OM layer (accessed using FnRtnColValue) to the current page's session variables using the object of dataset returned by OM layer
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNADDRESS", strMsg)
            End If
            SetFocus("BTNADDRESS")
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
    Private Sub CHKAcctLevelAdd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHKAcctLevelAdd.CheckedChanged
        Dim objResult As Object
        Dim strMsg As String
        Try
            CHKAcctLevelAdd.Attributes.Add("OnCheckedChanged", "fnOnProcessStart();")
            objResult = FnUIEventRtnFuncs("CHKAcctLevelAdd", "CheckedChanged")
            If objResult <> "-1" Then
                Me.ViewState.Add("IsFromEvent", "True#CHKAcctLevelAdd")
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM() 'The function to set values returned by OM layer (accessed using FnRtnColValue) to the current page's session variables using the object of dataset returned by OM layer
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("CHKAcctLevelAdd", strMsg)
            End If
            SetFocus("CHKAcctLevelAdd")
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
    Private Sub BTNInterestParameter_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNInterestParameter.ServerClick
        Dim objResult As Object
        Dim strMsg As String
        Try
            BTNInterestParameter.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objResult = FnUIEventRtnFuncs("BTNInterestParameter", "ServerClick")
            If objResult <> "-1" Then
                Me.ViewState.Add("IsFromEvent", "True#BTNInterestParameter")
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            Me.HDNIntParam.Value = Me.FnChangeAttribute(Me.HDNIntParam.Value)
            FnAssgnSessValFrmOM() 'The function to set values returned by OM layer (accessed using FnRtnColValue) to the current page's session variables using the object of dataset returned by OM layer
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNInterestParameter", strMsg)
            End If
            SetFocus("BTNInterestParameter")
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
	
    Private Sub BTNRepaymentCalc_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNRepaymentCalc.ServerClick
        Dim objResult As Object
        Dim strMsg As String
        Try
            BTNRepaymentCalc.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objResult = FnUIEventRtnFuncs("BTNRepaymentCalc", "ServerClick")
            If objResult <> "-1" Then
                Me.ViewState.Add("IsFromEvent", "True#BTNRepaymentCalc")
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM() 'The function to set values returned by OM layer (accessed using FnRtnColValue) to the current page's session variables using the object of dataset returned by OM layer
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRepaymentCalc", strMsg)
            End If
            SetFocus("BTNRepaymentCalc")
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
    Private Sub BTNRepaymentSch_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNRepaymentSch.ServerClick
        Dim objResult As Object
        Dim strMsg As String
        Try
            BTNRepaymentSch.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objResult = FnUIEventRtnFuncs("BTNRepaymentSch", "ServerClick")
            If objResult <> "-1" Then
                Me.ViewState.Add("IsFromEvent", "True#BTNRepaymentSch")
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM() 'The function to set values returned by OM layer (accessed using FnRtnColValue) to the current page's session variables using the object of dataset returned by OM layer
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRepaymentSch", strMsg)
            End If
            SetFocus("BTNRepaymentSch")
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
#End Region

End Class
