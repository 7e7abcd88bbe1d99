#Region "Imports "
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Resources
Imports GridView = System.Web.UI.WebControls.GridView
Imports Label = System.Web.UI.WebControls.Label
Imports PagerPosition = System.Web.UI.WebControls.PagerPosition
Imports DataControlRowType = System.Web.UI.WebControls.DataControlRowType
Imports CheckBox = System.Web.UI.WebControls.CheckBox
Imports WELNONOFRW.FRW
#End Region

Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page

#Region " Variables Declaration "

#End Region

#Region " Controls "
#End Region

#Region " Checkbox Events "

    ''' <summary>
    ''' Runs the shared event routine for this check box, then either shows its message or reloads
    ''' the form from dsFlds. The two button handlers and the lien account text box handler below
    ''' take the same steps, each using its own control name as event source, script key and focus
    ''' target.
    ''' </summary>
    Private Sub CHKAcctLevelAdd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHKAcctLevelAdd.CheckedChanged
        Try
            CHKAcctLevelAdd.Attributes.Add("OnCheckedChanged", "fnOnProcessStart();")

            Dim rslt As Object

            ' The control and event names are passed as plain strings, so renaming the control
            ' does not change them. The same name is reused below for the ViewState tag, the
            ' startup script key and SetFocus.
            rslt = FnUIEventRtnFuncs("CHKAcctLevelAdd", _
                                                "CheckedChanged")

            ' Only a result of "-1" goes on to reload the form. Any other value takes the message
            ' path, which leaves the posted-back controls as they were and returns early.
            If rslt <> "-1" Then
                ' The tag has the form "True#ControlName", e.g. "True#CHKAcctLevelAdd", and
                ' records which control raised the event before the message is shown.
                ViewState("IsFromEvent") = "True" & "#" & "CHKAcctLevelAdd"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            ' FnRetriveFromDs overwrites the bound controls with the first row of each dsFlds
            ' table, adding blank rows where a table is empty. It ends by calling
            ' FnGetOMTaskGroup, so this path also refreshes the task group.
            FnRetriveFromDs()

            FnAssgnSessValFrmOM()

            ' An empty evOMSplValue means no script is emitted. Otherwise the text is registered
            ' as a startup script keyed by the control name, and a second registration under that
            ' key in the same request is ignored.
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim strOMEntScr As String
                strOMEntScr = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("CHKAcctLevelAdd", strOMEntScr)
            End If

            ' Focus goes back to the control that raised the event, but only on this path, since
            ' the message path exits before this line.
            SetFocus("CHKAcctLevelAdd")

        Catch Exp As Exception
            ' On any failure the exception is published, a message built from Err and strlang is
            ' stored in Session("TTErrMsg"), and the browser is sent to the shared error page.
            ' strlang is set in ProcRefreshSessions.
            TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " Link Button Events "


    ''' <summary>
    ''' Same flow as the check box handler, with one extra step on the success path that rewrites
    ''' HDNIntParam.
    ''' </summary>
    Private Sub BTNInterestParameter_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNInterestParameter.ServerClick
        Try
            BTNInterestParameter.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            Dim rslt As Object

            rslt = FnUIEventRtnFuncs("BTNInterestParameter", _
                                                "ServerClick")

            If rslt <> "-1" Then
                ViewState("IsFromEvent") = "True" & "#" & "BTNInterestParameter"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()

            ' This must run after FnRetriveFromDs, which has just refilled HDNIntParam from the
            ' IntParam column of TBLCONTROL. Run any earlier, the changed value would be
            ' overwritten by that reload.
            HDNIntParam.Value = FnChangeAttribute(HDNIntParam.Value)

            FnAssgnSessValFrmOM()

            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim strOMEntScr As String
                strOMEntScr = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNInterestParameter", strOMEntScr)
            End If

            SetFocus("BTNInterestParameter")

        Catch Exp As Exception
            TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the check box handler, with BTNInterestRate as event source, script key and
    ''' focus target.
    ''' </summary>
    Private Sub BTNInterestRate_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNInterestRate.ServerClick
        Try
            BTNInterestRate.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            Dim rslt As Object

            rslt = FnUIEventRtnFuncs("BTNInterestRate", _
                                                "ServerClick")

            If rslt <> "-1" Then
                ViewState("IsFromEvent") = "True" & "#" & "BTNInterestRate"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()

            FnAssgnSessValFrmOM()

            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim strOMEntScr As String
                strOMEntScr = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNInterestRate", strOMEntScr)
            End If

            SetFocus("BTNInterestRate")

        Catch Exp As Exception
            TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


#End Region

#Region " TextBox Events "

    ''' <summary>
    ''' Same flow for the lien account ID box. On the success path FnRetriveFromDs reloads this box
    ''' from AcctID_SAM_tLienRefDet in SAM_tLienRefDet, replacing what was typed.
    ''' </summary>
    Private Sub TXTAcctID_SAM_tLienRefDet_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTAcctID_SAM_tLienRefDet.TextChanged
        Try
            TXTAcctID_SAM_tLienRefDet.Attributes.Add("OnTextChanged", "fnOnProcessStart();")

            Dim rslt As Object

            rslt = FnUIEventRtnFuncs("TXTAcctID_SAM_tLienRefDet", _
                                                "TextChanged")

            If rslt <> "-1" Then
                ViewState("IsFromEvent") = "True" & "#" & "TXTAcctID_SAM_tLienRefDet"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()

            FnAssgnSessValFrmOM()

            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim strOMEntScr As String
                strOMEntScr = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTAcctID_SAM_tLienRefDet", strOMEntScr)
            End If

            SetFocus("TXTAcctID_SAM_tLienRefDet")

        Catch Exp As Exception
            TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


#End Region

#Region " Captured User Entered Values "
    ''' <summary>
    ''' Builds ColnEntVar as two-item collections, one per named environment value. Each collection
    ''' holds the value under key "INNERTEXT" and the name under key "NAME".
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' ReDim without Preserve drops any earlier contents and sets the upper bound to 23,
            ' giving slots 0 to 23. Adding an entry means raising this bound, or the new index
            ' throws IndexOutOfRangeException.
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Microsoft.VisualBasic.Collection()
            ' Each collection keeps what Session held when this method ran, so later Session
            ' changes appear only after procInitEntVar runs again.
            ColnEntVar(0).Add(Session.Item("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            ColnEntVar(1) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(1).Add(Session.Item("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            ColnEntVar(2) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(2).Add(Session.Item("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            ColnEntVar(3) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(3).Add(Session.Item("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            ColnEntVar(4) = New Microsoft.VisualBasic.Collection()
            ' The menu, screen and access-rights slots (4, 5 and 14) come from HdnPageQryStrVal
            ' through FnRetPageHdnVal, not from Session.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Microsoft.VisualBasic.Collection()
            ' evOprtnTag always starts as the fixed value "Z".
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            ColnEntVar(7) = New Microsoft.VisualBasic.Collection()
            ' evRecStatus and the later evOMSplValue, evOMSessionValue and modified-status slots
            ' start empty. These are the names passed to FnRtnColValue elsewhere in this class.
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            ColnEntVar(8) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            ColnEntVar(9) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(9).Add(Session.Item("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            ColnEntVar(10) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(10).Add(Session.Item("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            ColnEntVar(11) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(11).Add(Session.Item("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            ColnEntVar(12) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(12).Add(Session.Item("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            ColnEntVar(13) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(13).Add(Session.Item("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            ColnEntVar(14) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            ColnEntVar(15) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(15).Add(Session.Item("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            ColnEntVar(16) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(16).Add(Session.Item("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            ColnEntVar(17) = New Microsoft.VisualBasic.Collection()
            ' evGenUniqueID holds the ASP.NET session ID, so it is the same for every request in
            ' one session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            ColnEntVar(20) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(20).Add(Session.Item("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            ColnEntVar(21) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            ColnEntVar(22) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            ColnEntVar(23) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")


        Catch
            ' A bare Throw rethrows the original exception with its stack trace and leaves
            ' handling to the caller.
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure for Up Menu"

    ''' <summary>
    ''' Asks ObjOmMgr for the menu above this screen. If a row comes back, it emits a script calling
    ''' FnLinkUp with that menu's address; with no table or no rows, nothing is registered.
    ''' </summary>
    Private Sub ProcBtnUp()
        Try
            Dim dsUpMnu As New DataSet
            ' The first argument joins the screen ID, the user ID and the time of day as text. For
            ' example, screen "S1", user "U1" and 10:15:30.1234567 give "S1U110:15:30.1234567".
            dsUpMnu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session.Item("evUsrId") _
                                               + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), _
                                               Session.Item("evUsrId"), Session.Item("evJobRole"))
            If dsUpMnu.Tables.Count > 0 AndAlso dsUpMnu.Tables(0).Rows.Count > 0 Then
                Dim Row As DataRow
                Dim StrLink As String
                Dim UpFullStr As String
                Dim UpMnuType As String
                Dim strsScript As String
                Dim TmpStr As String

                ' Only the first row is used, and any further rows are ignored.
                Row = dsUpMnu.Tables(0).Rows(0)
                ' HdnPageQryStrVal is saved, then replaced by the row's MId, ScrId, MenuPath and
                ' AccessRights joined by "|", e.g. "M2|S9|Loans|A". The FnRetPageHdnVal calls
                ' below therefore read the upper menu's values rather than this screen's.
                TmpStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = Trim(FnChkDBNull(Row.Item("MId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(Row.Item("ScrId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(Row.Item("MenuPath"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(Row.Item("AccessRights"), "String"))

                StrLink = Trim(FnChkDBNull(Row.Item("link"), "String"))
                UpMnuType = Trim(FnChkDBNull(Row.Item("MnuType"), "String"))
                ' Menu type "M" uses the link as it is. Any other type gets ACR, MID, SCR and MPT
                ' appended, e.g. "page.aspx?ACR=A&MID=M2&SCR=S9&MPT=Loans".
                If UpMnuType = "M" Then
                    UpFullStr = StrLink
                Else
                    UpFullStr = StrLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                ' The saved value is put back because this page's Session keys and header fields
                ' are derived from the screen ID held in HdnPageQryStrVal.
                HdnPageQryStrVal.Value = TmpStr
                Row = Nothing
                strsScript = "<SCRIPT language='javascript'>FnLinkUp('" & UpFullStr & "')</SCRIPT>"
                ' Registered under the key "UpMenu", so it is emitted at most once per request.
                RegisterStartupScript("UpMenu", strsScript)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region " Procedure for Close "

    ''' <summary>
    ''' Same steps as ProcBtnUp, except that the row comes from FnGetTopMenuDetl and the script key
    ''' is "CloseMenu". The browser still receives a FnLinkUp call.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim dsUpMnu As New DataSet
            dsUpMnu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session.Item("evUsrId") _
                                            + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), _
                                            Session.Item("evUsrId"), Session.Item("evJobRole"))
            If dsUpMnu.Tables.Count > 0 AndAlso dsUpMnu.Tables(0).Rows.Count > 0 Then
                Dim Row As DataRow
                Dim StrLink As String
                Dim UpFullStr As String
                Dim UpMnuType As String
                Dim strsScript As String
                Dim TmpStr As String

                Row = dsUpMnu.Tables(0).Rows(0)
                TmpStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = Trim(FnChkDBNull(Row.Item("MId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(Row.Item("ScrId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(Row.Item("MenuPath"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(Row.Item("AccessRights"), "String"))

                StrLink = Trim(FnChkDBNull(Row.Item("link"), "String"))
                UpMnuType = Trim(FnChkDBNull(Row.Item("MnuType"), "String"))
                If UpMnuType = "M" Then
                    UpFullStr = StrLink
                Else
                    UpFullStr = StrLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = TmpStr
                Row = Nothing
                strsScript = "<SCRIPT language='javascript'>FnLinkUp('" & UpFullStr & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strsScript)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region " Assign ColnEntVar intO Session State by Screen ID"
    ''' <summary>
    ''' Stores the ColnEntVar array in Session under the screen ID plus "EntColl", so screen "S9"
    ''' uses key "S9EntColl" and each screen keeps its own set. GetEntColFrmStorage reads it back
    ''' under the same key.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Both branches leave the array under that key: the first call adds the entry and
            ' later calls replace it.
            If Session.Item(StrScrId & "EntColl") Is Nothing Then
                Session.Add(StrScrId & "EntColl", ColnEntVar)
            Else
                Session.Item(StrScrId & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Retrieve ColnEntVar from Session State By Screen Id"
    ''' <summary>
    ''' Restores ColnEntVar from the screen's "EntColl" Session entry, or builds a fresh set with
    ''' procInitEntVar when none is stored, so ColnEntVar is filled either way.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session.Item(StrScrId & "EntColl") Is Nothing Then
                ColnEntVar = Session.Item(StrScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Assign DsFlds into Session State by Screen ID "
    ''' <summary>
    ''' Keeps dsFlds in Session under the screen ID plus "Dsflds". The key follows the SCR value in
    ''' HdnPageQryStrVal, so a different screen ID gives a separate entry.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session.Item(StrScrId + "Dsflds") Is Nothing Then
                Session.Add(StrScrId + "Dsflds", dsFlds)
            Else
                Session.Item(StrScrId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Retrieve DsFlds from Session State By ScreenId "
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Unlike GetEntColFrmStorage there is no fallback. When nothing is stored, dsFlds
            ' keeps its current value, and FnRetriveFromDs still needs its named tables to exist.
            If Not Session.Item(StrScrId + "Dsflds") Is Nothing Then
                dsFlds = Session.Item(StrScrId + "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Refresh Sessions "
    Private Sub ProcRefreshSessions()
        Try
            ' strlang prefers the user's browser language and falls back to the branch default.
            ' The event handlers' Catch blocks pass it to GetErrMsg.
            If Not IsNothing(Session.Item("evUsrBrwLang")) Then
                strlang = Session.Item("evUsrBrwLang")
            Else
                strlang = Session.Item("evBrDefLangId")
            End If
            'Display the Business Date into the User Control of Date Panel
            tdBusDt.InnerText = Session.Item("evBusnsDt")
            'Display the Current Date in the Date Panel
            sbDatePnl.InnerText = Now.Date
            'Modify Status Message
            FnRecModifyStatus(False)
            'Assigning Screen Type value from the query string

            StrScrType = Request.QueryString("SCRTYP")

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Assign Values to User Entered values from Enviourment variables "
    ''' <summary>
    ''' Fills the header and hidden fields. HdnMenuID and HdnScreenID come from HdnPageQryStrVal,
    ''' and the bank, company, product and user panels come from Session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            '*******************************
            'Page Level Hidden Variables
            '*******************************

            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            'Assigning the values to the user interface                
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            ' The bank and branch names are joined by "-", so "Bank" and "Main" show as
            ' "Bank-Main". A missing Session entry adds an empty string.
            tdBankName.InnerText = Session.Item("evBnkName") & "-" & Session.Item("evBrName")
            LBLCmpName.Text = Session.Item("evCmpName")
            tdPrdDesc.InnerText = Session.Item("evPrdDesc")
            ' Shows the user ID followed by the job role in brackets, e.g. "U1[Teller]".
            sbUsrPnl.InnerText = Session.Item("evUsrId") & "[" & Session.Item("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Process Draft Action "
    ''' <summary>
    ''' Saves through FnSaveValues. On success it reloads the controls, marks both key and non-key
    ''' fields for clearing and shows the success message.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim Rslt As Object

            Rslt = FnSaveValues()

            ' As in the event handlers, only "-1" counts as success. Any other result shows
            ' ToolTxt's message and returns without reloading.
            If Rslt <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            ' FnRetriveFromDs reloads HdnDynTlBrChange from TBLCONTROLDEF, and the next line
            ' prefixes that loaded value. For example, ToolTxt "X" and a loaded "Y" give "X#Y".
            FnRetriveFromDs()
            'To refresh Controls
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            ' Both clear flags are kept in ViewState, so they are still there on the next
            ' postback.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True

            'Success Message
            HdnErrMsgTxt.Value = "-1"

            ' This success call passes "F" and True after HdnErrMsgTxt is set to "-1". The failure
            ' path instead passes ToolTxt's text and False.
            FnShowMsgPage("F", True)


        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
