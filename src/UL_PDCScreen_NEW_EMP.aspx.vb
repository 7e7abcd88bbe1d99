Partial Public Class UL_PDCScreen_NEW_EMP
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Set to "-1" by each action handler below on success, just before the success message page is
    ''' shown.
    ''' </summary>
    Protected WithEvents HdnErrMsgTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Filled by ProcAsgnEntValues with the menu id and screen id read from HdnPageQryStrVal.
    ''' </summary>
    Protected WithEvents HdnMenuID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' The company label and the header and status-bar cells that follow are filled from Session
    ''' and from HdnPageQryStrVal by ProcAsgnEntValues and ProcRefreshSessions.
    ''' </summary>
    Protected WithEvents LBLCmpName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tdMenuPath As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As Global.System.Web.UI.HtmlControls.HtmlTableCell

#Region "Enter Variable Collection Module Declericion Which used for Temp Storage Of Enter Variable Values"
    ''' <summary>
    ''' Builds ColnEntVar as 24 small Collections, one per enter variable, each holding its value
    ''' under key "INNERTEXT" and its variable name under key "NAME". Values come from Session, from
    ''' fields read out of HdnPageQryStrVal, or from fixed starting values. GetEntColFrmStorage
    ''' calls this only when no stored set exists for the current screen, so the values are captured
    ''' once per screen and then reused from Session.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' ReDim with bound 23 gives slots 0 through 23; a new enter variable needs a higher
            ' bound as well as a new slot, or the assignment throws an index error.
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            'Login User
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            'Login Jobrole
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            'Page Date
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            'Page Time
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            'Menu Id
            ColnEntVar(4) = New Collection
            ' Menu id, screen id and access rights come from the page's hidden query-string value,
            ' not Session, so they describe the menu entry this page was opened from.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            'Screen Id
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            'Operation Tag
            ColnEntVar(6) = New Collection
            ' Operation tag starts as "Z", while record status, task name and the modification
            ' slots start empty.
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            'Record Status
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            'TaskName
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            'Branch Id
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            'Branch Name
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            'Date 
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            'Branch Currency Id
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            'Branch Default Language Id
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            'Access Rights
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            'Date Time
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            'User Browser Language Id
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            'session id
            ColnEntVar(17) = New Collection
            ' Takes the ASP.NET session id of the current user.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            'OM SPL Value
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            'OM Session value
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            'Company Name
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            'Record Modified Status
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            'Modified By
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            'Modified Date
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch

            ' A bare Throw rethrows with the original stack trace; every handler in this class
            ' uses the same pattern.
            Throw
        End Try
    End Sub
#End Region

#Region "Common Menu Navigation Procedures"


#Region "Up Button Click"
    ''' <summary>
    ''' Asks ObjOmMgr.FnGetUpMenuDetl for the menu entry to move up to, then borrows
    ''' HdnPageQryStrVal to hold that row so FnRetPageHdnVal can read its fields. It builds the
    ''' target URL, restores the hidden value and registers a startup script that passes the URL to
    ''' FnLinkUp in the browser.
    ''' </summary>
    Private Sub ProcBtnUp()
        'Used for Up Button Action
        Dim dsDetl As New DataSet, StrScrtyp As String, StrLnk As String, _
            StrLocLink As String, StrBtnJS As String, StrQryStr As String
        Try
            ' The first argument joins screen id, user id and the time of day; for example, screen
            ' "S5", user "U1" and 10:15:30.5 give "S5U110:15:30.5000000", which differs on every
            ' call.
            dsDetl = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                                FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))

            ' When the result has no tables, no script is registered and the page stays where it
            ' is.
            If dsDetl.Tables.Count > 0 Then
                With dsDetl.Tables(0).Rows(0)
                    ' The current value is saved so it can be put back once the target's fields
                    ' have been read.
                    StrQryStr = HdnPageQryStrVal.Value
                    ' The row is written as MId|ScrId|MenuPath|AccessRights, the pipe-separated
                    ' layout that the FnRetPageHdnVal calls below read with MID, SCR, MPT and ACR.
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId"), "String").Trim() + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId"), "String").Trim() + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath"), "String").Trim() + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights"), "String").Trim()

                    StrLocLink = FnChkDBNull(.Item("link"), "String").Trim()
                    StrScrtyp = FnChkDBNull(.Item("MnuType"), "String").Trim()
                    ' Rows of type "M" use the link as it stands. Any other type gets the query
                    ' string: link "Emp.aspx" with ACR "a", MID "M2", SCR "S5" and MPT "p" becomes
                    ' "Emp.aspx?ACR=a&MID=M2&SCR=S5&MPT=p".
                    If StrScrtyp = "M" Then
                        StrBtnJS = StrLocLink
                    Else
                        StrBtnJS = StrLocLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                    End If

                    ' Without this restore, the storage routines and ProcAsgnEntValues would read
                    ' the target screen's ids instead of this page's ids for the rest of the
                    ' request and on postback.
                    HdnPageQryStrVal.Value = StrQryStr 'Retaining The Original Query String Value

                    ' The URL is placed inside a single-quoted JavaScript string argument.
                    StrLnk = "<SCRIPT language='javascript'>FnLinkUp('" & StrBtnJS & "')</SCRIPT>"

                    ' The "UpMenu" key stops the script from being added twice in one request.
                    RegisterStartupScript("UpMenu", StrLnk)
                End With
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Close Button Click"
    ''' <summary>
    ''' Follows the same steps as ProcBtnUp, but looks the target up with FnGetTopMenuDetl and
    ''' registers under "CloseMenu"; both still navigate through FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnClose()
        'Used for Close Button Action
        Dim dsDetl As New DataSet, StrScrtyp As String, StrLnk As String, _
            StrLocLink As String, StrQryStr As String, StrBtnJS As String
        Try
            'Function will return dsdeatils having MenuId SCreenId, NavigUrl & AccessRights Details 
            dsDetl = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                            FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            'For that Selected MenuId & ScrId combination.
            If dsDetl.Tables.Count > 0 Then
                'Dataset will return only one row
                With dsDetl.Tables(0).Rows(0)
                    ' Saved and restored at the end, for the same reason as in ProcBtnUp.
                    StrQryStr = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId"), "String").Trim() + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId"), "String").Trim() + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath"), "String").Trim() + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights"), "String").Trim()

                    StrLocLink = FnChkDBNull(.Item("link"), "String").Trim()
                    StrScrtyp = FnChkDBNull(.Item("MnuType"), "String").Trim()
                    If StrScrtyp = "M" Then
                        StrBtnJS = StrLocLink
                    Else
                        StrBtnJS = StrLocLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                    End If

                    HdnPageQryStrVal.Value = StrQryStr 'Retaining The Original Query String Value

                    StrLnk = "<SCRIPT language='javascript'>FnLinkUp('" & StrBtnJS & "')</SCRIPT>"

                    RegisterStartupScript("CloseMenu", StrLnk)
                End With
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#End Region
    ''' <summary>
    ''' Saves ColnEntVar in Session under the screen id plus "EntColl", for example "S5EntColl", so
    ''' each screen keeps its own enter variables across postbacks; GetEntColFrmStorage reads the
    ''' same key.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Both branches leave the array stored under that key; Add is used only when the key
            ' is absent.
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
    ''' Loads ColnEntVar for the current screen from Session, or rebuilds it with procInitEntVar
    ''' when nothing is stored yet.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId & "EntColl") IsNot Nothing Then
                ' The stored object must be a Collection array, which is what
                ' AsgnEntColintoStorage saves.
                ColnEntVar = CType(Session(strScrId & "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same per-screen Session pattern for dsFlds, under the screen id plus "Dsflds".
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Dim strScrId As String
        Try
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
    ''' Unlike GetEntColFrmStorage, this leaves dsFlds as it was when nothing is stored, so code
    ''' reading dsFlds afterwards must expect that case.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId & "Dsflds") IsNot Nothing Then
                dsFlds = DirectCast(Session(strScrId & "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Resets per-request display and state from Session: it picks the language, shows business and
    ''' server dates, blanks the record-modify collection and reads SCRTYP from the query string.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        'Sub for Refreshing Session. Value
        Try
            ' The browser language wins when it is present; otherwise the branch default language
            ' is used, and that falls to Nothing if it is missing too.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = CStr(Session("evUsrBrwLang"))
            Else
                strlang = CStr(Session("evBrDefLangId"))
            End If
            tdBusDt.InnerText = CStr(Session("evBusnsDt"))
            ' CStr of a date with a midnight time gives only the date part, formatted by the
            ' current culture.
            sbDatePnl.InnerText = CStr(Now.Date)
            'Function for intializing the Record modify Columns Session Collection with Blank Values
            FnRecModifyStatus(False)

            'Will be used in Branch Info Screen when new branch is added
            StrScrType = Request.QueryString("SCRTYP")

        Catch
            Throw
        End Try
    End Sub

#Region "Asssigning Enter Variable Values"
    ''' <summary>
    ''' Copies menu id, screen id and menu path from the hidden query-string value into hidden
    ''' inputs and the header, and copies bank, company, product and user details from Session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            ' For example, bank "B" and branch "X" show "B-X"; a missing Session value
            ' concatenates as an empty string, leaving just "-" when both are absent.
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = CStr(Session("evCmpName"))
            tdPrdDesc.InnerText = CStr(Session("evPrdDesc"))
            ' For example, user "U1" with role "R2" shows "U1[R2]".
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Saves through FnSaveValues, where "-1" means success. Any other result shows the message
    ''' page for the current ToolTxt code. On success it reloads the fields from the dataset,
    ''' records the action, marks key and non-key fields for clearing through ViewState and shows
    ''' message "F".
    ''' </summary>
    Private Sub ProcDraftAction()
        Dim intRet As Object
        Try
            intRet = FnSaveValues()
            ' intRet is an Object, so the comparison with "-1" is resolved at run time; a returned
            ' "-1" takes the success branch.
            If intRet <> "-1" Then 'Insert Duplicate Error
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                ' Puts the newest action first: ToolTxt "F" with an existing "A#B" gives "F#A#B".
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads history values. On failure it shows the message and stops. On success it keeps the
    ''' fields (both clear flags False), shows non-key fields with arguments (False, True), enables
    ''' buttons and focuses txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Dim intRet As Object
        Try
            intRet = FnGetHistoryValues()
            If intRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Works like ProcGetHistoryAction but shows non-key fields with (True, True) and sets no
    ''' focus.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Dim intRet As Object
        Try
            intRet = FnGetDraftValues()
            If intRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads unauthorised records for review and additionally disables the key and sub-key
    ''' controls, so the loaded record's keys cannot be edited.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Dim intRet As Object
        Try
            intRet = FnGetUnauthorised()
            If intRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")

            ' Only tool codes "U", "A" and "V" refresh the two grids; any other code leaves them
            ' unchanged.
            If ToolTxt.Value = "U" Or ToolTxt.Value = "A" Or ToolTxt.Value = "V" Then
                FnGridView()
                FnGridView1()
            End If

        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same save-and-clear sequence as ProcDraftAction, differing only in success message
    ''' "AP"; reject and confirm below differ only in "R" and "CN".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Dim intRet As Object
        Try
            intRet = FnSaveValues()
            If intRet <> "-1" Then 'Insert Duplicate Error
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Dim intRet As Object
        Try
            intRet = FnSaveValues()
            If intRet <> "-1" Then 'Insert Duplicate Error
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Dim intRet As Object
        Try
            intRet = FnSaveValues()
            If intRet <> "-1" Then 'Insert Duplicate Error
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs FnExecuteValues and only reports the result; it does not reload the fields, record the
    ''' action or set the clear flags.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim intRet As Object
        Try
            intRet = FnExecuteValues()
            If intRet <> "-1" Then 'Insert Duplicate Error
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

#Region "Print Action"
    ''' <summary>
    ''' On success, takes the URL column from the first row of dsFlds table TBLCONTROLDEF and passes
    ''' it to ProcGenerateRpt. dsFlds must already hold that table with at least one row, for
    ''' example restored by GetDsfldsFrmSession.
    ''' </summary>
    Private Sub ProcPrintAction()
        Dim intRet As Object, dr As DataRow
        Try
            intRet = FnPrintValues()
            If intRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(CStr(dr("URL")))
                dr = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Reloads the fields and records the action like the save handlers, but leaves the ViewState
    ''' clear flags at whatever values they already hold before showing message "D".
    ''' </summary>
    Private Sub ProcDeleteAction()
        Dim intRet As Object
        Try
            intRet = FnDeleteValues()
            If intRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)

            End If
        Catch
            Throw
        End Try
    End Sub

End Class
