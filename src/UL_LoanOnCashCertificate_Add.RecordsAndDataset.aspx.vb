Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports System.Web.Script.Services
Imports System.Web.HttpContext
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.Configuration
Imports System.Web
Imports System.Data.SqlClient
Imports Microsoft.Security.Application
Imports System.Web.UI.HtmlControls
Imports System.Web.Services.Protocols
Imports System.Web.UI.WebControls.WebControl
Imports ClosedXML.Excel
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports TTClasses.WebCtl
Imports TTClasses.WebVarDefn
Imports TTClasses.ButtonEnum


Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page




#Region "Methods"


    ''' <summary>
    ''' Declared with no return type, so under late binding it returns Object holding the first
    ''' element of the order manager's reply.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            '-- To Assign field values to Dataset ---------------


            '-- Set Audit Fields --
            Me.FnAssignToDataset()
            ' The audit stamp is the date in Global_asax.DateFormat, two spaces, then TimeSpan
            ' text of the time of day. For example, a call at 14:05:09 gives the formatted date
            ' followed by "  14:05:09.1234567". It is written after FnAssignToDataset, which does
            ' not touch evDateTime.
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            '-- Call OManExe function to save field values ---------------
            Dim MsgArgs() As String
            ' The reply must hold at least two elements. Index 0 is returned to the caller, and
            ' index 1 is XML handed back to FuncGetXMLString. A shorter array raises
            ' IndexOutOfRangeException here, before FnExecuteTask runs.
            MsgArgs = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' The reply XML goes through the same ColnEntVar and dsFlds that built the request.
            ' StrRtnErrMsg and StrDetXmlSchema are the outputs the page reads afterwards.
            objXmlMsg.FuncGetXMLString(MsgArgs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = MsgArgs(0)

            '-- USE StrRtnErrMsg TO SEND OMAN ERRORS OR UNAUTH MSGS
            'to display in pop-up window of the page (incl. AlertPageOndemand).

            FnExecuteTask(False)

        Catch
            ' Bare Throw rethrows with the original stack trace. Nothing is undone, and
            ' FnExecuteTask is skipped when any earlier step fails.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This is the fetch path. The same FnFetchFrmDB call is repeated in FnGetUnauthorised,
    ''' FnGetHistoryValues and FnGetDraftValues.
    ''' </summary>
    Public Function FnRetValues() As String
        Try


            Me.FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            '-- Call OManExe function to fetch field values from the database ---------------
            Dim MsgArgs() As String
            ' The request is built from the dataset just refreshed from the controls, so what gets
            ' fetched depends on the key fields currently on screen.
            MsgArgs = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(MsgArgs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = MsgArgs(0)


            '-- The RetStruct will contain the field values fetched or error/unauth messages.
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' The body matches FnRetValues line for line. Nothing passed here differs, so any pending-only
    ''' selection is not made in this method.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try


            Me.FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            'Call OManExe function to fetch field values from the database ---------------
            Dim MsgArgs() As String
            ' Same request shape and same reply indexing as FnRetValues. The reply needs at least
            ' two elements.
            MsgArgs = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(MsgArgs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = MsgArgs(0)


            'The RetStruct will contain the field values fetched or error/unauth messages.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body matches FnRetValues. No history flag is set in this method before the call.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try

            Me.FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            '-- Call OManExe function to fetch field values from the database ---------------
            Dim MsgArgs() As String
            MsgArgs = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(MsgArgs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = MsgArgs(0)

            '-- The RetStruct will contain the field values fetched or error/unauth messages.

            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body matches FnRetValues. No draft flag is set in this method before the call.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            Me.FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            '-- Call OManExe function to fetch field values from the database ---------------
            Dim MsgArgs() As String
            MsgArgs = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(MsgArgs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = MsgArgs(0)


            '-- The RetStruct will contain the field values fetched or error/unauth messages.

            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnDeleteFrmDB receives the whole dataset, not just the key columns. The reply is indexed the
    ''' same way as in the save and fetch paths.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try

            Me.FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            '-- Call OManExe function to delete field values from the database ---------------
            Dim strArgsOut() As String
            strArgsOut = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArgsOut(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strArgsOut(0)

            ' Runs only if the delete call and the reply parse both succeed.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds one session string for the parent key. It holds page id, the literal "E", the parent
    ''' toolbar mode, branch, product and account, joined by StrSeperator in that order. The
    ''' declared Function never sets a return value, so callers get Nothing.
    ''' </summary>
    Public Function ProcAsgnKeyFldValToSes()
        Try

            Dim StrParentKey As String = ""
            ' The session slot is named after this key plus "CALLED", so each parent key has its
            ' own entry.
            StrParentKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            ' Plain assignment first, so a repeated call replaces the earlier string instead of
            ' appending to it.
            Session(StrParentKey & "CALLED") = StrParentKey & StrSeperator    'Pageid
            Session(StrParentKey & "CALLED") += "E" & StrSeperator    'Called Mode
            ' The parent toolbar mode is read from another session entry under the same parent
            ' key.
            Session(StrParentKey & "CALLED") += Session(StrParentKey & "PrntTlBarAXN") + StrSeperator    'Parent TLbar Mode
            ' Branch and account are read live from the text boxes. They match what
            ' FnAssignToDataset stores in BrID and AcctID at the same moment.
            Session(StrParentKey & "CALLED") += TXTBrID.Text & StrSeperator
            Session(StrParentKey & "CALLED") += LBLPrdID.Text & StrSeperator
            ' No separator follows the account, so it is the last field. Inserting a field
            ' anywhere shifts the position of every later one.
            Session(StrParentKey & "CALLED") += TXTAcctID.Text

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Must run before FnAssignToDataset. DataTableCollection returns Nothing for a missing table
    ''' name, and the later Rows access would then fail with NullReferenceException.
    ''' </summary>
    Public Function FnInitDataset()

        Try
            dsFlds = New DataSet
            ' DataSetName is the root element name of the dataset's XML form.
            dsFlds.DataSetName = "DETAIL"
            '-- Create a dataset of the primary table LON_tInstEnt 
            dsFlds.Tables.Add("LON_tInstEnt")
            ' The row is added before any column exists. ADO.NET extends existing rows with DBNull
            ' for each column added later, so row 0 ends up holding every column.
            Dim dRnew As DataRow = dsFlds.Tables("LON_tInstEnt").NewRow
            dsFlds.Tables("LON_tInstEnt").Rows.Add(dRnew)
            Dim dcolLON_tInstEnt As DataColumnCollection = dsFlds.Tables("LON_tInstEnt").Columns
            With dcolLON_tInstEnt
                ' Column names must match the names FnAssignToDataset writes exactly. DataRow.Item
                ' with an unknown name throws ArgumentException.
                .Add("DBrID", Type.GetType("System.String")) '--Direct mapping of a textbox value [AllowPagetoTabFldUpd Tags use]--
                .Add("BrID", Type.GetType("System.String"))  '--Direct mapping of a textbox value [AllowPagetoTabFldUpd Tags use]--
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String")) '--Direct mapping of a textbox value [AllowPagetoTabFldUpd Tags use]--
                .Add("AcctID", Type.GetType("System.String"))  '--Direct mapping of a textbox value [AllowPagetoTabFldUpd Tags use]--
                .Add("AlterAcctID", Type.GetType("System.String"))  '--Direct mapping of a textbox value [AllowPagetoTabFldUpd Tags use]--
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("BrID_FK", Type.GetType("System.String"))
                .Add("PrdID_FK", Type.GetType("System.String"))
                .Add("CusID_FK", Type.GetType("System.String"))
                .Add("Title", Type.GetType("System.String"))
                .Add("Initial", Type.GetType("System.String"))
                .Add("MemFName", Type.GetType("System.String"))
                .Add("MemMName", Type.GetType("System.String"))
                .Add("AppliedAmt", Type.GetType("System.String"))
                .Add("ValueDt", Type.GetType("System.String"))
                .Add("ProcessingDt", Type.GetType("System.String"))
                .Add("DCusBrID", Type.GetType("System.String"))
                .Add("CusBrID", Type.GetType("System.String"))
                .Add("CusID", Type.GetType("System.String"))
                .Add("MemLName", Type.GetType("System.String"))



                .Add("AcctLevelAdd", Type.GetType("System.String")) ' --[@AcctLevelAdd Tags use]--
                .Add("PurpofLn", Type.GetType("System.String"))
                .Add("DSectorCode", Type.GetType("System.String")) '--Direct mapping of a textbox value [AllowPagetoTabFldUpd Tags use]--
                .Add("SectorCode", Type.GetType("System.String"))  '--Direct mapping of a textbox value [AllowPagetoTabFldUpd Tags use]--
                .Add("TotEligibleAmt", Type.GetType("System.String"))
                ' Double column. The value assigned from NumericValue is converted on assignment,
                ' and one that cannot convert throws there.
                .Add("SanctionAmt", Type.GetType("System.Double"))  '--Direct mapping of a TT Numeric Textbox value [AllowPagetoTabFldUpd Tags use]--
                .Add("LnAmt", Type.GetType("System.Double"))  '--Direct mapping of a TT Numeric Textbox value [AllowPagetoTabFldUpd Tags use]--
                .Add("SanctionDt", Type.GetType("System.String"))  '--Direct mapping of a textbox value [AllowPagetoTabFldUpd Tags use]--
                .Add("OpeningDt", Type.GetType("System.String"))  '--Direct mapping of a textbox value [AllowPagetoTabFldUpd Tags use]--
                .Add("ExpiryDt", Type.GetType("System.String"))  '--Direct mapping of a Label value [AllowPagetoTabFldUpd Tags use]--
                .Add("CyID", Type.GetType("System.String"))  '--Direct mapping of a DropDownList value [AllowPagetoTabFldUpd Tags use]--
                .Add("SplRateID", Type.GetType("System.String"))  '--Direct mapping of a DropDownList value [AllowPagetoTabFldUpd Tags use]--
                .Add("IntVariance", Type.GetType("System.String"))  '--Direct mapping of a DropDownList value [AllowPagetoTabFldUpd Tags use]--
                .Add("IntVarRate", Type.GetType("System.Double"))  '--Direct mapping of a TT Numeric Textbox value [AllowPagetoTabFldUpd Tags use]--
                .Add("Remarks", Type.GetType("System.String"))
            End With
            ' Only the local reference is dropped. The columns stay on the table.
            dcolLON_tInstEnt = Nothing

            ''-- Create a dataset of the primary table TBLCONTROL 
            dsFlds.Tables.Add("TBLCONTROL")
            Dim dRTBLCONTROL As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dRTBLCONTROL)
            Dim dcolTBLCONTROL As DataColumnCollection = dsFlds.Tables("TBLCONTROL").Columns
            With dcolTBLCONTROL
                .Add("DefaulterList", Type.GetType("System.String"))
                .Add("AddressHdn", Type.GetType("System.String"))  '--Pick values from LonDefaulterCollection user control via AddressHdn hidden control [AllowPagetoTabFldUpd Tags use]--
                .Add("AcctCharge", Type.GetType("System.String"))
                .Add("IntParam", Type.GetType("System.String"))  '--Pick values from LonGetInterestRateCollection user control via IntParam hidden control [AllowPagetoTabFldUpd Tags use]--
                .Add("BusnsDate", Type.GetType("System.String"))  '--Pick values from LonGetInterestRateCollection user control via BusnsDate hidden control [AllowPagetoTabFldUpd Tags use]--
                .Add("ROI", Type.GetType("System.String"))  '--Pick values from LonGetInterestRateCollection user control via ROI hidden control [AllowPagetoTabFldUpd Tags use]--
                .Add("IntVarTmp", Type.GetType("System.String"))  '--Pick values from LonGetInterestRateCollection user control via IntVarTmp hidden control [AllowPagetoTabFldUpd Tags use]--
                .Add("IntVarTemp", Type.GetType("System.String"))  '--Pick values from LonGetInterestRateCollection user control via IntVarTemp hidden control [AllowPagetoTabFldUpd Tags use]--
                .Add("AddressRdOnly", Type.GetType("System.String"))
                .Add("MnuID", Type.GetType("System.String"))  '--Pick values from CmnTLbar user control via MnuID hidden control [AllowPagetoTabFldUpd Tags use]--
                .Add("ScrMVal", Type.GetType("System.String"))  '--Pick values from ScrMngrLst user control via ScrMVal hidden control [AllowPagetoTabFldUpd Tags use]--
                .Add("TmpGrid", Type.GetType("System.String"))
                .Add("LODGrid_GrdXml", Type.GetType("System.String"))  '--Pick GetGridXml values from LODGrid user control LODGrid [Allow Page to Control Tabfld UPd use]--
                .Add("LODGrid_TotXml", Type.GetType("System.String"))  '--Pick GetTotXml values from LODGrid user control LODGrid [Allow Page to Control Tabfld UPd use]--
                .Add("LODGrid_DelRows", Type.GetType("System.String"))  '--Pick GetDelRows values from LODGrid user control LODGrid [Allow Page to Control Tabfld UPd use]--
                ' Int32 column. GetRecCnt must yield a value convertible to an integer.
                .Add("LODGrid_GridRecCnt", Type.GetType("System.Int32"))  '--Pick GetRecCnt values from LODGrid user control LODGrid [Allow Page to Control Tabfld UPd use]--
                .Add("DepInterestRate", Type.GetType("System.String"))
                .Add("AcctPBChk", Type.GetType("System.String"))  '--Pick values from LonAcctCloseValidation user control via AcctPBChk hidden control [AllowPagetoTabFldUpd Tags use]--
                .Add("InterestParameter", Type.GetType("System.String"))
                .Add("InterestRate", Type.GetType("System.String"))
            End With
            dcolTBLCONTROL = Nothing
            '-- Create a dataset of the primary table CUS_tCusMst 
            dsFlds.Tables.Add("CUS_tCusMst")
            Dim dRCUS_tCusMst As DataRow = dsFlds.Tables("CUS_tCusMst").NewRow
            dsFlds.Tables("CUS_tCusMst").Rows.Add(dRCUS_tCusMst)
            Dim dcolCUS_tCusMst As DataColumnCollection = dsFlds.Tables("CUS_tCusMst").Columns
            With dcolCUS_tCusMst
                .Add("MemFatHusFName", Type.GetType("System.String"))
                .Add("MemFatHusMName", Type.GetType("System.String"))
                .Add("MemId", Type.GetType("System.String"))  '--Direct mapping of a Label value [AllowPagetoTabFldUpd Tags use]--
                .Add("SurType", Type.GetType("System.String"))  '--Direct mapping of a Label value [AllowPagetoTabFldUpd Tags use]--
                .Add("MemFatHusLName", Type.GetType("System.String"))  '--Direct mapping of a Label value [AllowPagetoTabFldUpd Tags use]--
                .Add("DOB", Type.GetType("System.String"))  '--Direct mapping of a Label value [AllowPagetoTabFldUpd Tags use]--
                .Add("WhetherRepatriate", Type.GetType("System.String"))  '--[@WhetherRepatriate Tags use]--
            End With
            dcolCUS_tCusMst = Nothing


            ''-- Create a dataset of the primary table SAM_tLienRefDet 
            dsFlds.Tables.Add("SAM_tLienRefDet")
            Dim dRSAM_tLienRefDet As DataRow = dsFlds.Tables("SAM_tLienRefDet").NewRow
            dsFlds.Tables("SAM_tLienRefDet").Rows.Add(dRSAM_tLienRefDet)
            Dim dcolSAM_tLienRefDet As DataColumnCollection = dsFlds.Tables("SAM_tLienRefDet").Columns
            With dcolSAM_tLienRefDet
                .Add("Br_FKID", Type.GetType("System.String"))
                .Add("Prd_FKID", Type.GetType("System.String"))
                .Add("DBrID_SAM_tLienRefDet", Type.GetType("System.String"))
                .Add("BrID_SAM_tLienRefDet", Type.GetType("System.String"))
                .Add("DPrdID_SAM_tLienRefDet", Type.GetType("System.String"))
                .Add("PrdID_SAM_tLienRefDet", Type.GetType("System.String"))
                .Add("DAcctID_SAM_tLienRefDet", Type.GetType("System.String"))
                .Add("AcctID_SAM_tLienRefDet", Type.GetType("System.String"))
                .Add("DepAccruInt", Type.GetType("System.String"))  '--[@DepAccruInt Tags use]--
                .Add("EligibleAmt", Type.GetType("System.String"))
            End With
            dcolSAM_tLienRefDet = Nothing
            ''-- Create a dataset of the primary table DEP_tDepAcctMst 
            dsFlds.Tables.Add("DEP_tDepAcctMst")
            Dim dRDEP_tDepAcctMst As DataRow = dsFlds.Tables("DEP_tDepAcctMst").NewRow
            dsFlds.Tables("DEP_tDepAcctMst").Rows.Add(dRDEP_tDepAcctMst)
            Dim dcolDEP_tDepAcctMst As DataColumnCollection = dsFlds.Tables("DEP_tDepAcctMst").Columns
            With dcolDEP_tDepAcctMst
                .Add("ApplntLName", Type.GetType("System.String"))  '--Direct mapping of a Label value [AllowPagetoTabFldUpd Tags use]--
                .Add("DepAmt", Type.GetType("System.String"))  '--Direct mapping of a Label value [AllowPagetoTabFldUpd Tags use]--
                .Add("DepDt", Type.GetType("System.String"))  '--Direct mapping of a Label value [AllowPagetoTabFldUpd Tags use]--
                .Add("MatDt", Type.GetType("System.String"))  '--Direct mapping of a Label value [AllowPagetoTabFldUpd Tags use]--
                .Add("AccType", Type.GetType("System.String")) ''--[@AccType Tags use]--
            End With
            dcolDEP_tDepAcctMst = Nothing

            '-- Create a dataset of the primary table SAM_tAddDetl 
            dsFlds.Tables.Add("SAM_tAddDetl")
            Dim dRSAM_tAddDetl As DataRow = dsFlds.Tables("SAM_tAddDetl").NewRow
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(dRSAM_tAddDetl)
            Dim dcolSAM_tAddDetl As DataColumnCollection = dsFlds.Tables("SAM_tAddDetl").Columns
            With dcolSAM_tAddDetl
                .Add("ADDRESS", Type.GetType("System.String"))
            End With
            dcolSAM_tAddDetl = Nothing

            '-- Create a dataset of the primary table LON_tAcctCharges 
            dsFlds.Tables.Add("LON_tAcctCharges")
            Dim dRLON_tAcctCharges As DataRow = dsFlds.Tables("LON_tAcctCharges").NewRow
            dsFlds.Tables("LON_tAcctCharges").Rows.Add(dRLON_tAcctCharges)
            Dim dcolLON_tAcctCharges As DataColumnCollection = dsFlds.Tables("LON_tAcctCharges").Columns
            With dcolLON_tAcctCharges
                .Add("ChargeId", Type.GetType("System.String"))  '--Pick values from FnGetFromChkLst [AllowPagetoTabFldUpd Tags use]--
            End With
            dcolLON_tAcctCharges = Nothing
            ''-- Create a dataset of the primary table TBLCONTROLDEF 
            dsFlds.Tables.Add("TBLCONTROLDEF")
            Dim dRTBLCONTROLDEF As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRTBLCONTROLDEF)
            Dim dcolTBLCONTROLDEF As DataColumnCollection = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcolTBLCONTROLDEF
                .Add("HDU_PK_ID", Type.GetType("System.String"))  '--Pick values from user control CmnTLBar via HDU_PK_ID hidden control [AllowPagetoTabFldUpd Tags use]--
                .Add("URL", Type.GetType("System.String"))  '--Pick values from user control CmnTLBar via URL hidden control [AllowPagetoTabFldUpd Tags use]--
                .Add("DynTlBrChange", Type.GetType("System.String"))  '--Pick values from user control CmnTLBar via DynTlBrChange hidden control [AllowPagetoTabFldUpd Tags use]--
                .Add("DisableAll", Type.GetType("System.String"))  '--[Tlbar function DisableAllCtrls and FnLoadOMTask use]--
            End With
            dcolTBLCONTROLDEF = Nothing

            ''-- Create a dataset of the primary table TBLOMTASK and column names for the OManTaskColl.
            dsFlds.Tables.Add("TBLOMTASK")
            ' TBLOMTASK gets one row like the other tables. FnAssignToDataset fills none of its
            ' columns directly and leaves that table to ProcClearOMTaskDS.
            Dim dRTBLOMTASK As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dRTBLOMTASK)
            Dim dcolTBLOMTASK As DataColumnCollection = dsFlds.Tables("TBLOMTASK").Columns
            With dcolTBLOMTASK
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

            dcolTBLOMTASK = Nothing

        Catch
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Copies control values into row 0 of each table. Every table keeps exactly one row, and later
    ''' rows, if any, are never written. The declared Function returns Nothing.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try

            '-- Declare DataRows to be used later. The rows will be used for
            '-- assigning values from web controls to the database field values.
            '-- Syntax id:
            '-- Dim d<tablename> as Datarow: Dim d<tablename> as Datarow 
            '-- all the datarows MUST be declared.
            Dim dLON_tInstEnt As DataRow, dCUS_tCusMst As DataRow, dSAM_tLienRefDet As DataRow, dDEP_tDepAcctMst As DataRow, dSAM_tAddDetl As DataRow, dLON_tAcctCharges As DataRow, dTBLCONTROL As DataRow, dTBLCONTROLDEF As DataRow, dTBLOMTASK As DataRow
            '-- Assign values from various fields to the rows of the dataset.
            '-- These values are input into OrderMan. 
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                ' Recreates row 0 if the table was emptied, for example by a reply load that left
                ' it without rows. The guard never adds a second row.
                dLON_tInstEnt = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(dLON_tInstEnt)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                ' Both the D-prefixed and plain versions of each key are stored, each from its own
                ' control.
                .Item("DBrID") = DTXTBrID.Text '--Direct mapping of a textbox value [Control to Tab Fld UPd use]--
                .Item("BrID") = TXTBrID.Text '--Direct mapping of a textbox value [Control to Tab Fld UPd use]--
                .Item("DPrdID") = DLBLPrdID.Text
                .Item("PrdID") = LBLPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text '--Direct mapping of a textbox value [Control to Tab Fld UPd use]--
                .Item("AcctID") = TXTAcctID.Text '--Direct mapping of a textbox value [Control to Tab Fld UPd use]--
                .Item("AlterAcctID") = TXTAlterAcctID.Text '--Direct mapping of a textbox value [Control to Tab Fld UPd use]--
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("BrID_FK") = HDNBrID_FK.Value
                .Item("PrdID_FK") = HDNPrdID_FK.Value
                .Item("CusID_FK") = HDNCusID_FK.Value
                .Item("Title") = HDNTitle.Value
                .Item("Initial") = HDNInitial.Value
                .Item("MemFName") = HDNMemFName.Value
                .Item("MemMName") = HDNMemMName.Value
                .Item("AppliedAmt") = HDNAppliedAmt.Value
                .Item("ValueDt") = HDNValueDt.Value
                .Item("ProcessingDt") = HDNProcessingDt.Value

                .Item("DCusBrID") = DLBLCusBrID.Text
                .Item("CusBrID") = LBLCusBrID.Text
                .Item("CusID") = LBLCusID.Text
                .Item("MemLName") = LBLMemLName.Text
                .Item("AcctLevelAdd") = FnRtnBlnValue(CHKAcctLevelAdd) '-- Pick values from a Checkbox 'CHKAcctLevelAdd' control and compare with CHKBox, if TRUE, then 1 is returned otherwise 0 is returned.[@AcctLevelAdd Tags use]--
                .Item("PurpofLn") = TXTPurpofLn.Text '--Direct mapping of a textbox value [Control to Tab Fld UPd use]--
                .Item("DSectorCode") = DTXTSectorCode.Text '--Direct mapping of a textbox value [Control to Tab Fld UPd use]--
                .Item("SectorCode") = TXTSectorCode.Text '--Direct mapping of a textbox value [Control to Tab Fld UPd use]--
                .Item("TotEligibleAmt") = LBLTotEligibleAmt.Text

                ' NumericValue goes into a Double column. It is converted there, not formatted as
                ' text.
                .Item("SanctionAmt") = TTCSanctionAmt.NumericValue '--Direct mapping of a TT Numeric Textbox value [Control to Tab Fld UPd use]--
                .Item("LnAmt") = TTCLnAmt.NumericValue '--Direct mapping of a TT Numeric Textbox value [Control to Tab Fld UPd use]--
                .Item("SanctionDt") = TTDSanctionDt.Text '--Direct mapping of a textbox value [Control to Tab Fld UPd use]--
                .Item("OpeningDt") = TTDOpeningDt.Text '--Direct mapping of a textbox value [Control to Tab Fld UPd use]--
                .Item("ExpiryDt") = LBLExpiryDt.Text '--Direct mapping of a Label value [Control to Tab Fld UPd use]--
                ' SelectedItem is Nothing when the list has no items, and the .Value access then
                ' throws NullReferenceException. All three lists need at least one item.
                .Item("CyID") = CBOCyID.SelectedItem.Value '--Direct mapping of a DropDownList value [Control to Tab Fld UPd use]--
                .Item("SplRateID") = CBOSplRateID.SelectedItem.Value '--Direct mapping of a DropDownList value [Control to Tab Fld UPd use]--
                .Item("IntVariance") = CBOIntVariance.SelectedItem.Value '--Direct mapping of a DropDownList value [Control to Tab Fld UPd use]--
                .Item("IntVarRate") = TTNIntVarRate.NumericValue '--Direct mapping of a TT Numeric Textbox value [Control to Tab Fld UPd use]--
                ' Only Remarks passes through objEncoder.Encode. Every other text field is stored
                ' as typed.
                .Item("Remarks") = objEncoder.Encode(MULRemarks.Text)
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dTBLCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DefaulterList") = LBLDefaulterList.Text
                .Item("AddressHdn") = HDNAddressHdn.Value
                .Item("AcctCharge") = HDNAcctCharge.Value
                .Item("IntParam") = HDNIntParam.Value
                .Item("BusnsDate") = HDNBusnsDate.Value
                .Item("ROI") = HDNROI.Value
                .Item("IntVarTmp") = HDNIntVarTmp.Value
                .Item("IntVarTemp") = HDNIntVarTemp.Value
                .Item("AddressRdOnly") = HDNAddressRdOnly.Value
                .Item("MnuID") = HDNMnuID.Value
                .Item("ScrMVal") = HDNScrMVal.Value
                .Item("TmpGrid") = HDNTmpGrid.Value


                ' The grid's XML, totals, deleted rows and record count are captured together, so
                ' all four describe the grid at the same moment.
                .Item("LODGrid_GrdXml") = GRDLODGrid.GetGridXml
                .Item("LODGrid_TotXml") = GRDLODGrid.GetTotXml
                .Item("LODGrid_DelRows") = GRDLODGrid.GetDelRows
                ' Stored into the Int32 column. A value that cannot convert throws on assignment.
                .Item("LODGrid_GridRecCnt") = GRDLODGrid.GetRecCnt
                .Item("DepInterestRate") = LBLDepInterestRate.Text
                .Item("AcctPBChk") = HDNAcctPBChk.Value

            End With

            '-- Assign values from controls of WebUserControl 
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                dCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(dCUS_tCusMst)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)

                .Item("MemFatHusFName") = HDNMemFatHusFName.Value
                .Item("MemFatHusMName") = HDNMemFatHusMName.Value
                .Item("MemId") = LBLMemId.Text
                .Item("SurType") = LBLSurType.Text
                .Item("MemFatHusLName") = LBLMemFatHusLName.Text
                .Item("DOB") = LBLDOB.Text
                ' Stored as text in a String column, not as a Boolean.
                .Item("WhetherRepatriate") = FnRtnBlnValue(CHKWhetherRepatriate) '-- Pick values from a Checkbox 'CHKWhetherRepatriate' control and compare with CHKBox, if TRUE, then 1 is returned otherwise 0 is returned.[Control to Tab Fld UPd use]--
            End With

            '-- Assign values from controls of WebUserControl 
            If dsFlds.Tables("SAM_tLienRefDet").Rows.Count <= 0 Then
                dSAM_tLienRefDet = dsFlds.Tables("SAM_tLienRefDet").NewRow
                dsFlds.Tables("SAM_tLienRefDet").Rows.Add(dSAM_tLienRefDet)
            End If
            With dsFlds.Tables("SAM_tLienRefDet").Rows(0)

                .Item("Br_FKID") = HDNBr_FKID.Value
                .Item("Prd_FKID") = HDNPrd_FKID.Value
                .Item("DBrID_SAM_tLienRefDet") = DTXTBrID_SAM_tLienRefDet.Text
                .Item("BrID_SAM_tLienRefDet") = TXTBrID_SAM_tLienRefDet.Text
                .Item("DPrdID_SAM_tLienRefDet") = DTXTPrdID_SAM_tLienRefDet.Text
                .Item("PrdID_SAM_tLienRefDet") = TXTPrdID_SAM_tLienRefDet.Text
                .Item("DAcctID_SAM_tLienRefDet") = DTXTAcctID_SAM_tLienRefDet.Text
                .Item("AcctID_SAM_tLienRefDet") = TXTAcctID_SAM_tLienRefDet.Text
                .Item("DepAccruInt") = LBLDepAccruInt.Text
                .Item("EligibleAmt") = LBLEligibleAmt.Text


            End With
            If dsFlds.Tables("DEP_tDepAcctMst").Rows.Count <= 0 Then
                dDEP_tDepAcctMst = dsFlds.Tables("DEP_tDepAcctMst").NewRow
                dsFlds.Tables("DEP_tDepAcctMst").Rows.Add(dDEP_tDepAcctMst)
            End If
            With dsFlds.Tables("DEP_tDepAcctMst").Rows(0)

                .Item("ApplntLName") = LBLApplntLName.Text
                .Item("DepAmt") = LBLDepAmt.Text
                .Item("DepDt") = LBLDepDt.Text
                .Item("MatDt") = LBLMatDt.Text
                .Item("AccType") = HDNAccType.Value

            End With

            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                dSAM_tAddDetl = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dSAM_tAddDetl)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)

            End With
            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                dLON_tAcctCharges = dsFlds.Tables("LON_tAcctCharges").NewRow
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(dLON_tAcctCharges)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)

                ' The checklist selections collapse into this one ChargeId cell of the single
                ' charges row.
                .Item("ChargeId") = FnGetFromChkLst(CKLChargeId)

            End With


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dTBLCONTROLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                '-- Assign values from controls of WebUserControl 
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value

            End With
            ' The row is ensured before ProcClearOMTaskDS runs, so that call always sees a
            ' TBLOMTASK table with a row.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dTBLOMTASK)
            End If
            ' Runs last, after every other table has been filled.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try

    End Function


#End Region


End Class
