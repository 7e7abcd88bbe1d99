' Code-behind for a view page of account payout details, which moves the page's field data between
' a DataSet and a server-side object. Each server round trip follows the same order: stamp the
' event time into the data, turn the collection and DataSet into an XML string, send it to
' objOMan, and load the returned XML back into dsFlds. After each trip, FnExecuteTask reads the
' returned task name and turns it into client startup script and server-side task calls. The
' fields at class level hold this shared state between calls. IsChildPage decides whether the
' parent screen's controls are locked and whether the parent's IDs are read from the session.
Imports System.Web.Services
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.Web
Imports System.Web.UI.WebControls

Partial Public Class UL_AcctPayOutsDetl_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Passed to every FuncGetXMLString call, together with StrDetXmlSchema, when a reply is loaded
    ''' back into dsFlds.
    ''' </summary>
    Dim StrRtnErrMsg As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Holds the page's tables (SAM_tAcctPayOuts, TBLCONTROL, TBLCONTROLDEF, TBLOMTASK), and each
    ''' one is expected to have its row 0 as the working record.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' Passed together with dsFlds to every XML conversion, in both directions.
    ''' </summary>
    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' When true, every parent control is kept disabled, and FnAsgnPrntValToOMProp reads the parent
    ''' IDs from the session.
    ''' </summary>
    Dim IsChildPage As Boolean

#Region "Function.. Clearing the Dataset"
    ''' <summary>
    ''' Resets the working record of each table without removing the table. Only row 0 is blanked,
    ''' so any further rows keep their values.
    ''' </summary>
    Function FnClearDataset()
        Try
            Dim dr As DataRow
            Dim TBLCONTROLDRow As DataRow
            Dim TBLCONTROLDEFDRow As DataRow
            Dim TBLOMTASKDRow As DataRow

            ' An empty table gets a new row first, so that the Rows(0) access below can't fail on
            ' a freshly loaded DataSet.
            If dsFlds.Tables("SAM_tAcctPayOuts").Rows.Count <= 0 Then
                dr = dsFlds.Tables("SAM_tAcctPayOuts").NewRow
                dsFlds.Tables("SAM_tAcctPayOuts").Rows.Add(dr)
            End If

            With dsFlds.Tables("SAM_tAcctPayOuts").Rows(0)

                .Item("DBrID") = ""            ' Branch ID
                .Item("BrID") = ""            ' Branch ID Narration or Description
                .Item("DPrdID") = ""           ' Product ID
                .Item("PrdID") = ""           ' Product ID Narration or Description
                .Item("AcctID") = ""           ' Account ID
                .Item("Remove") = ""
                .Item("PayOutID") = ""           ' PayOut ID
                .Item("DPayOutType") = ""           ' Pay out UserCode
                .Item("PayOutType") = ""           ' Pay out Narration
                .Item("SequenceNo") = ""           ' Sequence Nos
                .Item("IsOwnBank") = ""           ' Is Own Bank
                .Item("DPayOutBrID") = ""           ' PayOut BranchCode
                .Item("PayOutBrID") = ""           ' PayOut Branch
                .Item("DPayOutPrdID") = ""           ' PayOut Product
                .Item("PayOutPrdID") = ""           ' PayOut Product Narration
                .Item("PayOutAcctID") = ""           ' PayOut Account ID
                .Item("ExcessAmtCredit") = ""  ' Excess Credit
                .Item("CreditPercentage") = ""  ' Credit Percentage
                .Item("DestMicrNo") = ""  ' Credit MICR No
                .Item("DestPrdID") = ""  ' Credit Product ID
                .Item("DestLdgrFolioNo") = ""  ' Credit Ledger Folio No
                .Item("DestAcctNo") = ""  ' Credit Account No
                .Item("DestAcctName") = ""  ' Credit Account Name

            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                TBLCONTROLDRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(TBLCONTROLDRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("AcctName") = ""
                .Item("GrdAcctPayOut_GrdXml") = ""
                .Item("GrdAcctPayOut_TotXml") = ""
                .Item("GrdAcctPayOut_DelRows") = ""
                ' The record count is reset to the number 0 rather than an empty string, unlike
                ' the other columns here.
                .Item("GrdAcctPayOut_GridRecCnt") = 0
                .Item("PayoutAcctName") = ""
                .Item("MnuID") = ""
                .Item("ScrMVal") = ""
                .Item("OprBrID") = ""
                .Item("AmtLdgr") = ""
                .Item("PayoutAcctValue") = ""
                .Item("GrdValdn") = ""

            End With


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                TBLCONTROLDEFDRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TBLCONTROLDEFDRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""   'HDU Primary Key Control ID
                .Item("URL") = ""             'URL for the Page to be Redirected on Close Click
                .Item("DynTlBrChange") = ""   'Dynamic Toolbar Change
                .Item("DisableAll") = ""      'Disable All Fields Cntrl Ids
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                TBLOMTASKDRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(TBLOMTASKDRow)
            End If
            ' Row 0 of TBLOMTASK is made to exist first, and the clearing of its columns is left
            ' to ProcClearOMTaskDS.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to show NonkeyField and hide keyfield"
    ''' <summary>
    ''' The page's own non-key controls follow ShwNonKeyflds and its key controls get the opposite,
    ''' so only one group can be edited at a time. For example, passing True enables the detail
    ''' fields, locks the key fields and moves focus to the first detail control.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' A child page locks both groups of parent controls whatever the mode, so the parent
            ' can't be edited while the child is open.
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

            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))

            ' Focus follows the group that was just enabled, so it never lands on a disabled
            ' control.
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
#End Region

#Region " Function FnFocusToFirstKCtl "
    ''' <summary>
    ''' TXTBrID is the key control that gets focus. It gets it only on a page that isn't a child and
    ''' only while the control is enabled, so a child page sets no key focus here.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
            Else
                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                    Exit Function
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function FnExecuteValues "
    ''' <summary>
    ''' The returned value is element 0 of the reply array, and element 1 is loaded back into dsFlds
    ''' before FnExecuteTask runs. This way the task name read there comes from the fresh server
    ''' data.
    ''' </summary>
    Function FnExecuteValues()
        Try

            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The timestamp is the date in Global_asax.DateFormat, then two spaces, then TimeSpan
            ' text. For example, if the format gives "05/03/2024", this writes "05/03/2024
            ' 14:05:09.1234567".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ' blnAllowOverride is passed through unchanged with the serialized page data.
            Dim lstrDBXml() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(lstrDBXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = lstrDBXml(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function FnPrintValues "
    ''' <summary>
    ''' Runs the same steps and the same FnSetToDB call as FnExecuteValues, and returns element 0 of
    ''' the reply.
    ''' </summary>
    Function FnPrintValues()
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            Dim lstrDBXml() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(lstrDBXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = lstrDBXml(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Funtion FnUIEventRtnFuncs "
    ''' <summary>
    ''' CtlName and EventName are sent with the page XML to FnCallFrmUIEvent, so the server side can
    ''' tell which control event caused the trip.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try

            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            Dim lstrDBXml() As String
            lstrDBXml = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(lstrDBXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Tasks run before the return, so the script they register and the data they store are
            ' already in place when the caller gets element 0.
            FnExecuteTask()
            Return lstrDBXml(0)

        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function  Page Init Function"
    ''' <summary>
    ''' Unlike the other round trips, this one doesn't call FnAssignToDataset first, so it sends
    ''' dsFlds as it currently is.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            Dim lstrDBXml() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(lstrDBXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteTask()
            Return lstrDBXml(0)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function  Split Task Group "
    ''' <summary>
    ''' Value holds task names separated by "|". With a FnName, it builds one JavaScript call per
    ''' name: "A|B" with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an
    ''' empty FnName, it passes each name to FnExeCuteServerTasks and returns nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strGrpVal() As String
            Dim icnt, icnt1 As Integer
            strGrpVal = Split(Value, "|")
            icnt1 = strGrpVal.Length - 1
            For icnt = 0 To icnt1
                If FnName <> "" Then
                    ' Names are placed inside single quotes without escaping, so a task name that
                    ' contains a quote would change the script that is produced.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & strGrpVal(icnt) & "');"
                Else
                    FnExeCuteServerTasks(strGrpVal(icnt))
                End If
            Next
            Return FnSplitTaskGrp
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function FnExecuteTask "
    ''' <summary>
    ''' Runs only when the dataset's evTaskName is not empty. The name is stored in
    ''' ViewState("ScrTaskName") so that it survives into later postbacks.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            If ViewState("ScrTaskName") <> "" Then
                Dim strTaskStr As String = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' ASP.NET registers only the first startup script for a given key. Separate keys
                ' let a task script from a IsFromPB call and one from a normal call both be
                ' emitted on the same request.
                If Not (IsFromPB) Then
                    RegisterStartupScript("ExecuteTask", strTaskStr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strTaskStr)
                End If
                ' Server-side tasks run after the client script is registered, and
                ' AsgnEntColintoStorage is called only after them.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function  FnXMLforCaption"
    ''' <summary>
    ''' Returns a fixed XML document in which each Table element pairs a page control name with its
    ''' display caption. PGCaption carries the page title.
    ''' </summary>
    Function FnXMLforCaption() As String
        Try

            Return "<DETAIL>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctName</PageCtlName>    <PageCtlCaption>Account Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AmtLdgr</PageCtlName>    <PageCtlCaption>AmtLdgr</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CreditPercentage</PageCtlName>    <PageCtlCaption>Credit Percentage</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DestAcctName</PageCtlName>    <PageCtlCaption>Dest Account Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DestAcctNo</PageCtlName>    <PageCtlCaption>Dest Acct ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DestLdgrFolioNo</PageCtlName>    <PageCtlCaption>Dest Ledger Folio No</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DestMicrNo</PageCtlName>    <PageCtlCaption>Dest MICR No</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DestPrdID</PageCtlName>    <PageCtlCaption>Dest Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ExcessAmtCredit</PageCtlName>    <PageCtlCaption>Excess Amount Credit</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GrdAcctPayOut</PageCtlName>    <PageCtlCaption>PayOut Accounts</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GrdValdn</PageCtlName>    <PageCtlCaption>GrdValdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IsOwnBank</PageCtlName>    <PageCtlCaption>Is Own Bank</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MnuID</PageCtlName>    <PageCtlCaption>MnuID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PayOutAcctID</PageCtlName>    <PageCtlCaption>Payout Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PayoutAcctName</PageCtlName>    <PageCtlCaption>Account Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PayoutAcctValue</PageCtlName>    <PageCtlCaption>PayoutAcctValue</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PayOutBrID</PageCtlName>    <PageCtlCaption>PayOut Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PayOutID</PageCtlName>    <PageCtlCaption>PayOut ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PayOutPrdID</PageCtlName>    <PageCtlCaption>PayOut Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PayOutType</PageCtlName>    <PageCtlCaption>Payout Type</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>PayOut Account Details</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Remove</PageCtlName>    <PageCtlCaption>Remove </PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrMVal</PageCtlName>    <PageCtlCaption>ScrMVal</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SequenceNo</PageCtlName>    <PageCtlCaption>Sequence No</PageCtlCaption>  </Table></DETAIL>"

        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function to execute Server side Tasks"
    ''' <summary>
    ''' Each task name taken from the "|" list is passed here as TaskName.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Select Case TaskName
            Case Else
        End Select
    End Function
#End Region

#Region " Function FnAsgnPrntValToOMProp"
    ''' <summary>
    ''' Session("PrntIDs") is read as "menuID|screenID|...". Element 0 sets ParentMnuId. Element 1
    ''' sets ParentScrId and is also the prefix of the session key of the parent's DataSet, whose
    ''' XML becomes ParentXML. Any elements after that are ignored.
    ''' </summary>
    Private Function FnAsgnPrntValToOMProp()
        Try
            Dim lstrPrntIDs() As String
            Dim lintCnt As Integer
            Dim dsFlds1 As DataSet
            If IsChildPage Then
                lstrPrntIDs = FnSplit(Session("PrntIDs"), "|")
                For lintCnt = 0 To lstrPrntIDs.Length - 1
                    Select Case lintCnt
                        Case 0
                            objOMan.ParentMnuId = lstrPrntIDs(0)
                        Case 1
                            objOMan.ParentScrId = lstrPrntIDs(1)
                            ' Expects the parent screen to have stored its DataSet in the session
                            ' under its screen ID followed by "DsFlds". For example, screen "S10"
                            ' is read from Session("S10DsFlds").
                            dsFlds1 = CType(Session(lstrPrntIDs(1) + "DsFlds"), DataSet)
                            objOMan.ParentXML = dsFlds1.GetXml
                    End Select
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
