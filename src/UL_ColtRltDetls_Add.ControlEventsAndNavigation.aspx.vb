#Region "Imports Directives"
Imports System
Imports System.Collections.ObjectModel
Imports System.Configuration
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports WELNONO.DAL_WELNONO
Imports System.Math
Imports WELNONO.OM_Loans
#End Region
Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

#Region " Variables Declaration "

#End Region

    'Page_Unload event
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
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
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#Region " WebControls & HTML control "


#End Region

    ''' <summary>
    ''' CHKCollExt: Checked Changed Event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Verifies for the attached onclick methods</remarks>
    Private Sub CHKCollExt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKCollExt.CheckedChanged
        Try
            CHKCollExt.Attributes.Add("OnCheckedChanged", "fnOnProcessStart();")

            'To handle Onchange event for control 
            Dim StrOMEvRes As Object = FnUIEventRtnFuncs("CHKCollExt", "CheckedChanged")

            If StrOMEvRes <> "-1" Then

                Me.ViewState("IsFromEvent") = "True#CHKCollExt"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim strFnCalledFromEv As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("CHKCollExt", strFnCalledFromEv)
                End If


                SetFocus("CHKCollExt")

            End If

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    ''' <summary>
    ''' Collateral Seq No: Text Changed Event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Verifies for the attached onclick methods</remarks>
    Private Sub TXTColl_ID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXTColl_ID.TextChanged
        Try
            TXTColl_ID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")

            'To handle Onchange event for control 
            Dim StrOMEvRes As Object = FnUIEventRtnFuncs("TXTColl_ID", "TextChanged")

            If StrOMEvRes <> "-1" Then

                Me.ViewState("IsFromEvent") = "True#TXTColl_ID"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim strFnCalledFromEv As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("TXTColl_ID", strFnCalledFromEv)
                End If


                SetFocus("TXTColl_ID")

            End If

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub CBONew_or_Old_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBONew_or_Old.SelectedIndexChanged
        Try
            CBONew_or_Old.Attributes.Add("OnSelectedIndexChanged", "fnOnProcessStart();")

            'To handle Onchange event for control 
            Dim StrOMEvRes As Object = FnUIEventRtnFuncs("CBONew_or_Old", "SelectedIndexChanged")

            If StrOMEvRes <> "-1" Then

                Me.ViewState("IsFromEvent") = "True#CBONew_or_Old"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim strFnCalledFromEv As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("CBONew_or_Old", strFnCalledFromEv)
                End If


                SetFocus("CBONew_or_Old")

            End If

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Income to be checked: Change Event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Verifies for the attached onclick methods</remarks>
    Private Sub CHKIncomeEarned_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKIncomeEarned.CheckedChanged
        Try
            CHKIncomeEarned.Attributes.Add("OnCheckedChanged", "fnOnProcessStart();")

            'To handle Onchange event for control 
            Dim StrOMEvRes As Object = FnUIEventRtnFuncs("CHKIncomeEarned", "CheckedChanged")

            If StrOMEvRes <> "-1" Then

                Me.ViewState("IsFromEvent") = "True#CHKIncomeEarned"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim strFnCalledFromEv As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("CHKIncomeEarned", strFnCalledFromEv)
                End If


                SetFocus("CHKIncomeEarned")

            End If

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub CHKRtOfRCBook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKRtOfRCBook.CheckedChanged
        Try
            CHKRtOfRCBook.Attributes.Add("OnCheckedChanged", "fnOnProcessStart();")

            'To handle Onchange event for control 
            Dim StrOMEvRes As Object = FnUIEventRtnFuncs("CHKRtOfRCBook", "CheckedChanged")

            If StrOMEvRes <> "-1" Then

                Me.ViewState("IsFromEvent") = "True#CHKRtOfRCBook"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim strFnCalledFromEv As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("CHKRtOfRCBook", strFnCalledFromEv)
                End If


                SetFocus("CHKRtOfRCBook")

            End If

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub


    Private Sub CHKInsurReq_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKInsurReq.CheckedChanged
        Try
            CHKInsurReq.Attributes.Add("OnCheckedChanged", "fnOnProcessStart();")

            'To handle Onchange event for control 
            Dim StrOMEvRes As Object = FnUIEventRtnFuncs("CHKInsurReq", "CheckedChanged")

            If StrOMEvRes <> "-1" Then

                Me.ViewState("IsFromEvent") = "True#CHKInsurReq"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim strFnCalledFromEv As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("CHKInsurReq", strFnCalledFromEv)
                End If


                SetFocus("CHKInsurReq")

            End If

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub TXTSecCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXTSecCode.TextChanged
        Try
            TXTSecCode.Attributes.Add("OnTextChanged", "fnOnProcessStart();")

            'To handle Onchange event for control 
            Dim StrOMEvRes As Object = FnUIEventRtnFuncs("TXTSecCode", "TextChanged")

            If StrOMEvRes <> "-1" Then

                Me.ViewState("IsFromEvent") = "True#TXTSecCode"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim strFnCalledFromEv As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("TXTSecCode", strFnCalledFromEv)
                End If


                SetFocus("TXTSecCode")

            End If

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    ' \\ /\ \\ //
    ' \\ \\//\\//\\//\\ \\
    '~ ~ ~ END CUSTOM CODE HERE ~ ~ ~
    ' // \\\/\\\/\\ // \\
    ' // \\

    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)

            'This is the UserId required for Posting and Passed to OM for Processing
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            'This is the User Job Role required for Posting and Passed to OM for Processing
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            'This is the User Login Date required for Posting and Passed to OM for Processing
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            'This is the User Login Time required for Posting and Passed to OM for Processing
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            'This is the Menu ID required for Posting and Passed to OM for Processing
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            'This is the Screen ID required for Posting and Passed to OM for Processing
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            'This needs to be the operation tag users as set task as Posted by OM
            'OM uses this to update the Screen and User Specific WorkFlow as set in the OMF_TaskFlows Table
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            'This is the initial Status set as when Task is Posted by OM
            'Based on the configuration made by Admin in OMF_TaskFlows table the Task Status passed will be changed by OM
            '       and set as passed as per the OMF_TaskFlows Table
            'If No Configuration is done for this Screen and user then the Status Passed will be set as LOG by OM
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            'This is the initial TaskName set when Task is Posted by OM an Entry is made into the OMF_ProcessesLog Table
            'This is also required by OM to check that for This Screen ID No Configuration is made for the Logged in User to 
            'leave Task while posting the Task on Screen
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            'This is the User Branch ID required for Posting and Passed to OM for Processing
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            'This is the Branch Name required for Posting and Passed to OM for Processing
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            'This is the Branch Business Date required for Posting and Passed to OM for Processing
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            'This is the Branch Currency ID required for Posting and Passed to OM for Processing
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            'This is the Branch Local Language required for Posting and Passed to OM for Processing
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            'This is the User Access Rights required for Posting and Passed to OM for Processing
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            'This is the Server Date Time required for accessing Task Id from Database for updating the Record
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            'This is the User Browser Language required for Posting and Passed to OM for Processing
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            'This is session id created at the time of pass cycle initiation required by Account Managemnet  for updates
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")


            'For Handling Value Returned By the Object Manager to Individual Fields on this Screen
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            'For Handling Value Returned By the Object Manager to Individual Fields on this Screen
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")


            'This is the Company Name required for insert/update to OMF_ProcessLog Table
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

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcBtnUp()
        'This sub is always called after Task is Posted to OM and OM has send back the Task Sequence to be processed
        'Whenever this sub is called check the glTaskSeq global variable for the Processing Sequence
        Dim ds As DataSet
        Dim strLNK As String
        Dim strMenuPath As String
        Dim strBtnScript As String
        Dim strMnuType As String
        Dim strHdnPgeQsVal As String
        Try
            ds = New DataSet
            ds = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                strHdnPgeQsVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = Trim(FnChkDBNull(dr("MId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(dr("ScrId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(dr("MenuPath"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(dr("AccessRights"), "String"))
                strLNK = Trim(FnChkDBNull(dr("link"), "String"))
                strMnuType = Trim(FnChkDBNull(dr("MnuType"), "String"))
                If strMnuType = "M" Then
                    strMenuPath = strLNK
                Else
                    strMenuPath = strLNK + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = strHdnPgeQsVal
                dr = Nothing
                strBtnScript = "<SCRIPT language='javascript'>FnLinkUp('" + strMenuPath + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strBtnScript)
            End If
        Catch
            Throw
        End Try
    End Sub

#Region " Process Custom Colleteral Menus & Events "

#End Region


End Class
