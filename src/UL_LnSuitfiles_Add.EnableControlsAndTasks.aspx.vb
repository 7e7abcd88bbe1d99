' Sets which fields of the suit-file entry page can be edited, resets its dataset, and runs its
' round trips to the server-side manager object. FnShowNonKeyFlds is the switch: it turns on
' either the detail fields or the key fields (branch, product, account and their find buttons),
' and gives the other group the opposite flag. FnExecuteValues, FnPrintValues, FnUIEventRtnFuncs
' and FnPageInitFuncs share one sequence: stamp evDateTime into the shared dataset dsFlds,
' serialize it to XML, send it through objOMan, reload dsFlds from the reply, then call
' FnExecuteTask. FnExecuteTask reads evTaskName from the reloaded data, so it has to come after
' the reload.
Option Explicit On

Imports System.Data
Imports System.Data.OleDb
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Web.Services
Imports System.Web.Services.protocols
Imports System.Web.UI
Imports System.Web.UI.Webcontrols
Imports System.Web.UI.HtmlControls
Imports TTDateWeb.TTDateSettings

Partial Public Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Passed as the schema argument each time reply XML is loaded back into dsFlds.
    ''' </summary>
    Dim StrDetXmlSchema As String 

    ''' <summary>
    ''' Page-wide dataset shared by every method here; only row 0 of each of its tables is read or
    ''' written.
    ''' </summary>
    Dim dsFlds As DataSet

    ''' <summary>
    ''' Hidden input that FnGetOrSetAddDet fills from a dataset column.
    ''' </summary>
    Protected WithEvents Hdnxml As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents TTpublicationdt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents cbopossesion As Global.System.Web.UI.WebControls.DropDownList

#Region "Form Level Functions"

    ''' <summary>
    ''' FnShowNonKeyFlds calls this with False on a child page, and with the same flag as the detail
    ''' fields on a top-level page.
    ''' </summary>
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Gives every detail control the same Enabled value: amounts, dates, bidder rows 1 to 3,
    ''' boundaries, remarks and suit and case fields. FnShowNonKeyFlds passes the inverse of the
    ''' key-field flag, so the two areas are never editable together. A detail control that is
    ''' missing from this list keeps the state its markup gives it.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            ttsfplintamt.Enabled = Enabled
            CBOFSARFAESIINITD.Enabled = Enabled
            TTDAOFNOTICEISSEDT.Enabled = Enabled
            TTDAOFPOSSIONDT.Enabled = Enabled
            TTDAOFSALEDT.Enabled = Enabled
            ttsfVALOFPROPERTY.Enabled = Enabled
            CBOFMULFINANCE.Enabled = Enabled
            CBOFRAUD.Enabled = Enabled
            TTDPrelimin.Enabled = Enabled
            TTDFinal.Enabled = Enabled
            TTDEM4.Enabled = Enabled
            TTFDP.Enabled = Enabled
            TTDEXEC.Enabled = Enabled
            TTDN1.Enabled = Enabled
            TTDN2.Enabled = Enabled
            TTDN3.Enabled = Enabled
            TTDN4.Enabled = Enabled
            TTDSYM.Enabled = Enabled
            TTDCJM.Enabled = Enabled
            TTDPUBLIC.Enabled = Enabled
            TTVAl.Enabled = Enabled
            TxtForced.Enabled = Enabled
            TXTNature.Enabled = Enabled
            TTDSN1.Enabled = Enabled
            TTDDA1.Enabled = Enabled
            TTDRP1.Enabled = Enabled
            TTDCert1.Enabled = Enabled
            TTBID1.Enabled = Enabled
            TTName1.Enabled = Enabled
            TTNO1.Enabled = Enabled
            TTDSN2.Enabled = Enabled
            TTDRP2.Enabled = Enabled
            TTDDA2.Enabled = Enabled
            TTDPUBLIC2.Enabled = Enabled
            TTDCert2.Enabled = Enabled
            TTBID2.Enabled = Enabled
            TTName2.Enabled = Enabled
            TTNO2.Enabled = Enabled
            TTDSN3.Enabled = Enabled
            TTDRP3.Enabled = Enabled
            TTDDA3.Enabled = Enabled
            TTDPUBLIC3.Enabled = Enabled
            TTDCert3.Enabled = Enabled
            TTBID3.Enabled = Enabled
            TTName3.Enabled = Enabled
            TTNO3.Enabled = Enabled
            cbopossesion.Enabled = Enabled
            TTpublicationdt.Enabled = Enabled
            TTDEM1.Enabled = Enabled
            TTDEM2.Enabled = Enabled
            TTDEM3.Enabled = Enabled
            TTRES1.Enabled = Enabled
            TTRES2.Enabled = Enabled
            TTRES3.Enabled = Enabled
            TTBorder.Enabled = Enabled
            TTMeasure.Enabled = Enabled
            TTEAST.Enabled = Enabled
            TTWEST.Enabled = Enabled
            TTNORTh.Enabled = Enabled
            TTSouth.Enabled = Enabled
            MULRemark.Enabled = Enabled
            MULRemark1.Enabled = Enabled
            MULRemark2.Enabled = Enabled
            MULRemark3.Enabled = Enabled
            TXTADD.Enabled = Enabled
            TTDdateofsuit.Enabled = Enabled
            TXTPlaintAmt.Enabled = Enabled
            TXTNtrSuit.Enabled = Enabled
            TXTSuitno.Enabled = Enabled
            TXTpnladvcate.Enabled = Enabled
            TXTApealno.Enabled = Enabled
            TXTNmEnfragncy.Enabled = Enabled
            TXTLitigtion.Enabled = Enabled
            TXTcaseno.Enabled = Enabled
            TXTNamecourt.Enabled = Enabled
            TXTOutcmcase.Enabled = Enabled
            TXTvalrname.Enabled = Enabled
            TTDjdgmntord.Enabled = Enabled
            TTDDtpostkn.Enabled = Enabled
            TTDDtPhyDtpostkn.Enabled = Enabled
            TTDjdgmntep.Enabled = Enabled
            TXTappeal.Enabled = Enabled
            TXTfdpCaseno.Enabled = Enabled
            TXTepfail.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' On a top-level page this gets the inverse of the detail flag; on a child page it always gets
    ''' False.
    ''' </summary>
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches the three key boxes for branch, product and account, which FnShowNonKeyFlds enables
    ''' whenever the detail fields are disabled.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The two find buttons are HTML controls, so they are switched through Disabled, which is the
    ''' inverse of Enabled, and their style class is swapped to match.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled

            ' The old Class is removed first so the attribute holds only the style set below.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")

            ' find is the style for a usable lookup button and finddisabled is the style for a
            ' disabled one.
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' With SetXml False nothing happens. With True, column CtlName of row 0 in TableName is copied
    ''' into Hdnxml as text. A missing table, missing row or missing column raises an exception, and
    ''' so does a DBNull value, because CStr cannot convert it; each of these is rethrown.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try

            If SetXml Then
                Hdnxml.Value = CStr(dsFlds.Tables(TableName).Rows(0)(CtlName))
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks the record. For LON_tInstEnt, TBLCONTROL, TBLCONTROLDEF and TBLOMTASK it first adds
    ''' an empty row if the table has none, so every later Rows(0) access has a target. It then
    ''' writes empty strings into the listed columns.
    ''' </summary>
    Function FnClearDataset()
        Try
            ' Only row 0 is used. An empty table gets one new row, and a table that already has
            ' rows keeps them all; only the first is blanked.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                Dim drNew As DataRow
                drNew = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(drNew)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") =""
                .Item("PrdID") = ""
                .Item("DAcctID") =""
                .Item("AcctID") = ""
                .Item("BrID_FK") =""
                .Item("PrdID_FK") = ""
                .Item("OprBrID") = ""
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drNew As DataRow
                drNew = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drNew)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' Most column names match control IDs, but some do not, for example Final, DN1 to
                ' DN4, FDP, EXEC, Nature and Forced. Renaming a control therefore does not rename
                ' its column.
                .Item("ttsfplintamt") = ""
                .Item("CBOFSARFAESIINITD") = ""
                .Item("TTDAOFNOTICEISSEDT") = ""
                .Item("TTDAOFPOSSIONDT") = ""
                .Item("TTDAOFSALEDT") = ""
                .Item("ttsfVALOFPROPERTY") = ""
                .Item("CBOFMULFINANCE") = ""
                .Item("CBOFRAUD") = ""
                .Item("Final") = ""
                .Item("DN1") = ""
                .Item("DN2") = ""
                .Item("DN3") = ""
                .Item("DN4") = ""
                .Item("TTDSYM") = ""
                .Item("TTDCJM") = ""
                .Item("TTDPublic") = ""
                .Item("FDP") = ""
                .Item("EXEC") = ""
                .Item("TTVAL") = ""
                .Item("Nature") = ""
                .Item("Forced") = ""
                .Item("cbopossesion") = ""
                .Item("TTpublicationdt") = ""
                .Item("TTDSN1") = ""
                .Item("TTDDA1") = ""
                .Item("TTDRP1") = ""
                .Item("TTBID1") = ""
                .Item("TTNO1") = ""
                .Item("TTName1") = ""
                .Item("TTDcert1") = ""
                .Item("TTDSN2") = ""
                .Item("TTDDA2") = ""
                .Item("TTDRP2") = ""
                .Item("TTDPublic2") = ""
                .Item("TTBID2") = ""
                .Item("TTNO2") = ""
                .Item("TTName2") = ""
                .Item("TTDcert2") = ""
                .Item("TTDSN3") = ""
                .Item("TTDDA3") = ""
                .Item("TTDRP3") = ""
                .Item("TTDPublic3") = ""
                .Item("TTBID3") = ""
                .Item("TTNO3") = ""
                .Item("TTName3") = ""
                .Item("TTDcert3") = ""
                .Item("TTDEM1") = ""
                .Item("TTDEM2") = ""
                .Item("TTDEM3") = ""
                .Item("TTDEM4") = ""
                .Item("TTRES1") = ""
                .Item("TTRES2") = ""
                .Item("TTRES3") = ""
                .Item("TTMEasure") = ""
                .Item("TTBorder") = ""
                .Item("TTEAST") = ""
                .Item("TTWEST") = ""
                .Item("TTSOUTH") = ""
                .Item("TTNORTH") = ""
                .Item("MulRemark1") = ""
                .Item("MulRemark2") = ""
                .Item("MulRemark3") = ""
                .Item("MulRemark") = ""
                .Item("TXTADD") = ""
                .Item("TTDdateofsuit") = ""
                .Item("TXTPlaintAmt") = ""
                .Item("TXTNtrSuit") = ""
                .Item("TXTSuitno") = ""
                .Item("TXTpnladvcate") = ""
                .Item("TXTApealno") = ""
                .Item("TXTNmEnfragncy") = ""
                .Item("TXTLitigtion") = ""
                .Item("TXTcaseno") = ""
                .Item("TXTNamecourt") = ""
                .Item("TXTOutcmcase") = ""
                .Item("TXTvalrname") = ""
                .Item("TTDjdgmntord") = ""
                .Item("TTDDtpostkn") = ""
                .Item("TTDDtPhyDtpostkn") = ""
                .Item("TTDjdgmntep") = ""
                .Item("TXTappeal") = ""
                .Item("TXTfdpCaseno") = ""
                .Item("TXTepfail") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drNew As DataRow
                drNew = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drNew)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            ' For TBLOMTASK this method only makes sure a row exists; clearing that table's values
            ' is left to ProcClearOMTaskDS, which receives the whole dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drNew As DataRow
                drNew = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drNew)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Moves the page between key-entry mode (ShwNonKeyflds False) and detail mode (True). With
    ''' True, the detail fields are enabled, the three key boxes and both find buttons are disabled,
    ''' and focus goes to the first detail control. With False it is the reverse, and focus goes to
    ''' TXTBrID if that box is enabled.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' A child page locks all parent-frame controls in both modes; a top-level page gives
            ' them the same split as its own controls.
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If

            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' Passing IsSetFocus False changes the mode without moving the cursor.
            If IsSetFocus Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Focus is set only when TXTBrID is enabled.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
                If TXTBrID.Enabled = True Then
                    SetFocus("TXTBrID")
                End If
            Else
                If TXTBrID.Enabled = True Then
                    SetFocus("TXTBrID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends the page to the manager and applies its reply. The order matters. FnAssignToDataset
    ''' copies control values into dsFlds before serialization. evDateTime is then stamped, and the
    ''' XML goes to FnSetToDB. The reply in element 1 is loaded into dsFlds before FnExecuteTask
    ''' reads evTaskName from it. Element 0 is returned to the caller.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, then two spaces, then
            ' TimeOfDay.ToString(). For example, the time part reads 14:05:09.1234567 when the
            ' fractional seconds are nonzero, and 14:05:09 when they are zero.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrstr() As String
            ' Element 0 of the reply array becomes this function's result and element 1 is the
            ' returned XML. blnAllowOverride is forwarded unchanged.
            arrstr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrstr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = arrstr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Runs the same steps as FnExecuteValues, including the call to FnSetToDB, so for the same
    ''' dataset both send the same message.
    ''' </summary>
    Public Function FnPrintValues()
        Try

            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrstr() As String
            arrstr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrstr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = arrstr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same round trip, but it goes through FnCallFrmUIEvent, which also receives the control name
    ''' and the event name.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrstr() As String
            arrstr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrstr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = arrstr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other round trips, this one does not call FnAssignToDataset, so dsFlds is sent to
    ''' FnInitPage without control values being copied into it first.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrstr() As String
            arrstr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrstr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = arrstr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits a task list on the pipe character. When a function name is given, it builds one
    ''' JavaScript call per task: for example, Value "A|B" with FnName "FnExecuteTasks" gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". When the name is empty, it runs each task on the
    ''' server through FnExeCuteServerTasks instead and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim StrRetVal As String
            Dim strGroup() As String = Split(Value, Global.Microsoft.VisualBasic.ChrW(124))
            Dim len1 As Int32 = strGroup.Length - 1
            For iCount As Integer = 0 To len1
                If FnName <> "" Then
                    StrRetVal = StrRetVal & FnName & "('" & strGroup(iCount) & "');"
                Else
                    FnExeCuteServerTasks(strGroup(iCount))
                End If
            Next
            Return StrRetVal
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads evTaskName from the dataset that was just reloaded and keeps it in ViewState under
    ''' ScrTaskName. If the list is not empty, it is used twice: once as a startup script that calls
    ''' FnExecuteTasks for each task in the browser, and once to run each task on the server.
    ''' AsgnEntColintoStorage runs last.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                Dim StrScrTask As String
                StrScrTask = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' IsFromPB chooses the script key. ASP.NET registers only the first startup script
                ' for a given key in a request, so using separate keys lets both kinds of call
                ' emit their script.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", StrScrTask)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScrTask)
                End If
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
