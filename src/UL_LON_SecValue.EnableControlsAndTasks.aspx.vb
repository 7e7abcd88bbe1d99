' Manages which input controls on the page are enabled and clears the working dataset dsFlds back
' to blanks. It also round-trips dsFlds as XML through objOMan for save, print, UI-event and
' page-init requests. Each round trip stamps evDateTime, serializes dsFlds with objXmlMsg, and
' sends it to objOMan. It then parses the returned XML back into dsFlds and passes control to
' FnExecuteTask. FnExecuteTask reads the refreshed evTaskName column and turns its pipe-separated
' names into client script calls and server-side task calls. ViewState("ScrTaskName") holds those
' names between requests.
Option Explicit On

Imports System.Data
Imports TTUtils.CommFun
Imports TTDateWeb.DateWeb
Imports TTDateWeb.FRW
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports OM = WELNONO.OM_Loans
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.IO
Imports ClosedXML
Imports ClosedXML.Excel
Imports System.Web.Services


Imports WELNONOFRW.FRW

Imports WELNONO.OM_Loans
Imports System.Collections.ObjectModel
Partial Public Class UL_LON_SecValue : Inherits System.Web.UI.Page

    ''' <summary>
    ''' Sets Enabled directly on the TXTBrID, TXTPrdID and TXTAcctID text boxes. FnShowNonKeyFlds
    ''' passes the inverse of its flag here, so these key boxes lock while the non-key fields are
    ''' open. With no declared return type, the function returns Nothing as an Object.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so every
            ' Try block in this file only passes errors up to its caller.
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            ' These lookup controls expose Disabled rather than Enabled, so the flag is inverted
            ' before it is assigned.
            Me.TTFTXTBrID.Disabled = Not (Enabled)
            Me.TTFTXTPrdID.Disabled = Not (Enabled)
            Me.TTFTXTAcctID.Disabled = Not (Enabled)
            ' Clearing the class attribute first means the CSS class left afterwards is exactly
            ' one of find or finddisabled, matching the Disabled state set just above.
            Me.TTFTXTBrID.Attributes.Remove("Class")
            Me.TTFTXTPrdID.Attributes.Remove("Class")
            Me.TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled Then
                Me.TTFTXTBrID.Attributes.Add("Class", "find")
                Me.TTFTXTPrdID.Attributes.Add("Class", "find")
                Me.TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                Me.TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                Me.TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
                Me.TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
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
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            ' Copies the CtlName column of the first row of TableName into the Hdnxml hidden
            ' field; when SetXml is False nothing happens. Row 0 must exist, otherwise the Rows(0)
            ' lookup throws.
            If SetXml = True Then Me.Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)

        Catch
            Throw
        End Try

    End Function
    Public Function FnClearDataset()
        Try
            Dim DR, CR, CRDet, OMTRow As DataRow
            ' Adds a blank row when the table is empty, so the Rows(0) access below cannot fail on
            ' a freshly loaded dataset.
            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                DR = dsFlds.Tables("SAM_tERT").NewRow()
                dsFlds.Tables("SAM_tERT").Rows.Add(DR)
            End If
            ' Only row 0 is reset; any further rows keep their values. Every listed column must
            ' exist in SAM_tERT, or the Item assignment throws.
            With dsFlds.Tables("SAM_tERT").Rows(0)


                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("Fileno") = ""
                .Item("SancAmt") = ""
                .Item("DisbAmt") = ""
                .Item("FDisb") = ""
                .Item("Lasdisb") = ""
                .Item("Acctstat") = ""
                .Item("Accstatnpa") = ""
                .Item("SecID") = ""
                .Item("PropID") = ""
                .Item("RezVal") = ""

                .Item("DCSEC") = ""
                .Item("DMSEC") = ""
                .Item("DSSEC") = ""
                .Item("DSSEC") = ""
                .Item("Satis") = ""

                .Item("cersai") = ""
                .Item("Property") = ""
                .Item("Bulk") = ""
                .Item("Linkaccts") = ""


                .Item("Latitude") = ""
                .Item("Longitude") = ""
                .Item("Marketval") = ""
                .Item("Asondate") = ""
                .Item("MarBui") = ""
                .Item("Totasec") = ""
                .Item("Updateby") = ""
                .Item("Updateon") = ""
                .Item("Lasupdate") = ""
                .Item("Lstappr") = ""
                .Item("Marketval") = ""

                .Item("MarBui") = ""
                .Item("Totasec") = ""
                .Item("Attach") = ""
                .Item("TXTBuilderName") = ""
                .Item("TXTProjectName") = ""
                .Item("TXTSpecify") = ""
                .Item("CBOCommercial") = ""
                .Item("CBOIndHouse") = ""
                .Item("CBOVacant") = ""
                .Item("CBOTypofProperty") = ""
                .Item("CBOTypeOfTrans") = ""

            End With

            ' TBLCONTROL gets the same guarantee of a first row before its OprBrID column is
            ' blanked.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                CR = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(CR)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = ""

            End With

            ' TBLCONTROLDEF is treated the same way; its HDU_PK_ID, URL and DynTlBrChange columns
            ' are blanked.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                CRDet = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(CRDet)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""

            End With

            ' This method only guarantees that TBLOMTASK has a first row; resetting that table's
            ' contents is left to ProcClearOMTaskDS below.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                OMTRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(OMTRow)
            End If

            Me.ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Switches the page between key entry and detail entry. For example, True on a page that is
    ''' not a child enables the parent-form and page non-key controls, disables both sets of key
    ''' controls, and focuses the first non-key control.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' A child page disables all four parent-form groups whatever the flag is, so the
            ' parent cannot be edited while the child is open.
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))
            End If
            ' The page's own controls always follow the flag, with key and sub-key controls set to
            ' its inverse.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))

            ' Passing IsSetFocus False changes only enablement and leaves focus where it is.
            If IsSetFocus = True Then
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
    Public Function FnFocusToFirstKCtl()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Saves through objOMan.FnSetToDB and returns element 0 of the response array. Element 1 is
    ''' the XML that is loaded back into dsFlds.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            Dim strMsg As String
            Dim ArrFnRtn() As String
            ' Control values must reach dsFlds before serialization, otherwise the request would
            ' carry stale values.
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then TimeSpan text. For
            ' example, a time of 14:05:09 gives the date followed by "  14:05:09.1234567", with
            ' the fraction shown when non-zero.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' The whole dataset is serialized with the ColnEntVar collection; any serialization
            ' message goes to StrErrMsg.
            strMsg = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            ArrFnRtn = objOMan.FnSetToDB(strMsg, blnAllowOverride)
            ' The response XML replaces dsFlds contents, so columns such as evTaskName now hold
            ' values returned by the call.
            Call objXmlMsg.FuncGetXMLString(ArrFnRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = ArrFnRtn(0)
            ' FnExecuteTask runs only after dsFlds has been refreshed, because it reads evTaskName
            ' from the returned data.
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Follows the same sequence as FnExecuteValues, sending the dataset through FnSetToDB with the
    ''' same arguments, and returns element 0 of the response.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Dim strMsg As String
            Dim ArrFnRtn() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strMsg = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            ArrFnRtn = objOMan.FnSetToDB(strMsg, blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(ArrFnRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = ArrFnRtn(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sends the dataset to objOMan.FnCallFrmUIEvent together with the name of the control and
    ''' event that fired. The dataset is refreshed from element 1 of the reply, and element 0 is
    ''' returned as a String.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim strMsg As String
            Dim ArrFnRtn() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strMsg = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            ArrFnRtn = objOMan.FnCallFrmUIEvent(strMsg, CtlName, EventName, blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(ArrFnRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = ArrFnRtn(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other round trips, this does not call FnAssignToDataset, so it sends dsFlds
    ''' exactly as it stands, before any control values are collected.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim strMsg As String
            Dim ArrFnRtn() As String
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strMsg = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            ArrFnRtn = objOMan.FnInitPage(strMsg, blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(ArrFnRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = ArrFnRtn(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Splits Value on "|". With a function name it returns one JavaScript call per part, for
    ''' example "A|B" with FnExecuteTasks gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an
    ''' empty name it calls FnExeCuteServerTasks once per part instead.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim arrtask() As String
            Dim IntCount As Integer
            Dim IntLoop As Integer
            ' Split always returns at least one element, so an input with no pipe yields a single
            ' task.
            arrtask = Split(Value, "|")
            IntCount = arrtask.Length - 1
            For IntLoop = 0 To IntCount
                If FnName <> "" Then
                    ' The function's implicit return variable starts as Nothing, which
                    ' concatenation treats as an empty string; the calls build up in order.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & arrtask(IntLoop) & "');"
                Else
                    ' In server mode nothing is appended, so the return value stays Nothing.
                    FnExeCuteServerTasks(arrtask(IntLoop))
                End If
            Next
            Return FnSplitTaskGrp
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Runs the follow-up tasks named in evTaskName. It registers them as client script and also
    ''' passes them one by one to the server-side task routine. Callers receive no assigned return
    ''' value.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim strScript As String
            ' Storing the names in ViewState keeps them available on the next postback of this
            ' page.
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If Me.ViewState("ScrTaskName") <> "" Then
                ' Each task becomes a call to the client-side FnExecuteTasks inside one script
                ' block.
                strScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Page.RegisterStartupScript ignores a second registration under the same key in
                ' one request, so a call from postback uses its own key to keep both scripts.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", strScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strScript)
                End If
                ' The same task list is walked again with an empty function name, which routes
                ' each name to FnExeCuteServerTasks.
                Call FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                ' AsgnEntColintoStorage runs only when tasks were present.
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns a fixed XML document that pairs each page control name in PageCtlName with its
    ''' display text in PageCtlCaption, one Table element per control under a DETAIL root.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            ' The pieces are concatenated into one string, so any new caption must keep the XML
            ' well formed, with characters such as & and < escaped.
            Return "<DETAIL>" & _
  "  <Table>" & _
  "    <PageCtlName>AcctID</PageCtlName>" & _
  "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>BrID</PageCtlName>" & _
  "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>Purpose</PageCtlName>" & _
  "    <PageCtlCaption>Purpose</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>OprBrID</PageCtlName>" & _
  "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PGCaption</PageCtlName>" & _
  "    <PageCtlCaption>Post Dated Cheque Details</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PrdID</PageCtlName>" & _
  "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
  "  </Table>" & _
" <Table>" & _
  "    <PageCtlName>Fileno</PageCtlName>" & _
  "    <PageCtlCaption>File Number</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>SancAmt</PageCtlName>" & _
  "    <PageCtlCaption>Sanction Amount</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>DisbAmt</PageCtlName>" & _
  "    <PageCtlCaption>Disbursement Amount</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>FDisb</PageCtlName>" & _
  "    <PageCtlCaption>First Disbursement</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>Lasdisb</PageCtlName>" & _
  "    <PageCtlCaption>Last Disbursement</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>Acctstat</PageCtlName>" & _
  "    <PageCtlCaption>Account Status</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>Accstatnpa</PageCtlName>" & _
  "    <PageCtlCaption>Account Status-NPA</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>SecID</PageCtlName>" & _
  "    <PageCtlCaption>Security ID</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>PropID</PageCtlName>" & _
  "    <PageCtlCaption>Loan Amount</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
 "    <PageCtlName>RevPropID</PageCtlName>" & _
 "    <PageCtlCaption>Revised Loan Amount</PageCtlCaption>" & _
 "  </Table>" & _
 "<Table>" & _
 "    <PageCtlName>RevEMI</PageCtlName>" & _
 "    <PageCtlCaption>Revised EMI</PageCtlCaption>" & _
 "  </Table>" & _
 "<Table>" & _
 "    <PageCtlName>RevTenr</PageCtlName>" & _
 "    <PageCtlCaption>Revised Tenure</PageCtlCaption>" & _
 "  </Table>" & _
  " <Table>" & _
 "    <PageCtlName>RevROI</PageCtlName>" & _
 "    <PageCtlCaption>Revised ROI</PageCtlCaption>" & _
 "  </Table>" & _
 " <Table>" & _
 "    <PageCtlName>ExROI</PageCtlName>" & _
 "    <PageCtlCaption>Existing ROI</PageCtlCaption>" & _
 "  </Table>" & _
  " <Table>" & _
 "    <PageCtlName>ExTenr</PageCtlName>" & _
 "    <PageCtlCaption>Existing Tenure</PageCtlCaption>" & _
 "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>RezVal</PageCtlName>" & _
  "    <PageCtlCaption>Existing EMI</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>Linkaccts</PageCtlName>" & _
  "    <PageCtlCaption>Linked Accounts</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>Latitude</PageCtlName>" & _
  "    <PageCtlCaption>Latitude</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>Longitude</PageCtlName>" & _
  "    <PageCtlCaption>Longitude</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>Marketval</PageCtlName>" & _
  "    <PageCtlCaption>Market Value</PageCtlCaption>" & _
  "  </Table>" & _
 " <Table>" & _
  "    <PageCtlName>Asondate</PageCtlName>" & _
  "    <PageCtlCaption>Asondate</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>MarBui</PageCtlName>" & _
  "    <PageCtlCaption>Market value Building</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>Totasec</PageCtlName>" & _
  "    <PageCtlCaption>Total Securtiy</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>Propstat</PageCtlName>" & _
  "    <PageCtlCaption>Property Status</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>Updateby</PageCtlName>" & _
  "    <PageCtlCaption>Update By</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>Updateon</PageCtlName>" & _
  "    <PageCtlCaption>Updated On</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>Lastupdate</PageCtlName>" & _
  "    <PageCtlCaption>Last Updated On</PageCtlCaption>" & _
  "  </Table>" & _
"<Table>" & _
  "    <PageCtlName>LastApproval</PageCtlName>" & _
  "    <PageCtlCaption>Last Approval</PageCtlCaption>" & _
  "  </Table>" & _
 "<Table>" & _
  "    <PageCtlName>Attach</PageCtlName>" & _
  "    <PageCtlCaption>Attach</PageCtlCaption>" & _
  "  </Table>" & _
  "</DETAIL>"

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Receives each task name that FnSplitTaskGrp produces in server mode. Its body is empty, so
    ''' the server-side pass in FnExecuteTask does nothing beyond looping over the names.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function


    ''' <summary>
    ''' Handles is bound to TXTMarketval.TextChanged, which ASP.NET raises on postback when the
    ''' posted text differs from the previous value. The handler body is empty, so such a change
    ''' triggers no server work here.
    ''' </summary>
    Protected Sub TXTMarketval_TextChanged(sender As Object, e As EventArgs) Handles TXTMarketval.TextChanged

    End Sub
End Class
