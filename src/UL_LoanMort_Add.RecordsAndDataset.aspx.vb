' Moves the fields of a loan mortgage screen between its web controls and a four-table DataSet,
' and sends that DataSet to an object manager to save, fetch or delete. FnAssignToDataset copies
' control values into row 0 of each table. FnRetriveFromDs copies row 0 back into the controls.
' Each server call first stamps evDateTime, then turns ColnEntVar and dsFlds into XML through
' objXmlMsg and sends it to objOMan. It then passes the second string of the reply back to
' objXmlMsg.FuncGetXMLString together with the same ColnEntVar and dsFlds. dsFlds must already
' hold the tables and columns that FnInitDataset creates, because every other method looks them up
' by name and only adds missing rows, never missing tables or columns.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Web.Script.Services
Imports Microsoft.VisualBasic
Imports System.Data.SqlTypes
Imports Microsoft.VisualBasic.Information
Imports TTDataAccess
Imports OMNEWLOANS
Imports System.Math
Imports TTDateWeb
Imports OMLOANS
Imports DALLOANS
Imports TTText
Imports WELNONOFRW


Partial Public Class UL_LoanMort_Add : Inherits System.Web.UI.Page

#Region "Local Method"
#Region "Function To Save Values"
    ''' <summary>
    ''' Saves the screen through objOMan.FnSetToDB. The first string of the reply is returned, and
    ''' the second goes back through FuncGetXMLString. No As clause is declared, so the result is
    ''' typed Object even though a string is assigned.
    ''' </summary>
    Public Function FnSaveValues()

        Try
            ' Control values have to be copied in before FuncSetXMLString runs. Otherwise the XML
            ' would carry whatever row 0 held beforehand.
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' Both parts come from one Now, so the date and time agree even across midnight. The
            ' value is the date in Global_asax.DateFormat, then two spaces, then TimeSpan text.
            ' For example, 2:05:09.5 PM gives "<date>  14:05:09.5000000", and the fraction is left
            ' out when it is zero.
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            ' FnSetToDB receives the XML and blnAllowOverride. The reply is indexed at 0 and 1, so
            ' it must hold at least two strings or this method throws before anything is returned.
            Dim arrXmlMsg() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrXmlMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = arrXmlMsg(0)
            ' FnExecuteTask runs only after the reply has gone through FuncGetXMLString. It gets
            ' False here and in every other server call method in this file.
            Call FnExecuteTask(False)
        Catch Ex As Exception
            ' Throw with no operand rethrows the same exception with its stack trace. Nothing done
            ' to dsFlds or the controls before the failure is undone.
            Throw
        End Try
    End Function
#End Region
#Region "Function To Retrive Values"
    ''' <summary>
    ''' Runs the same sequence as FnSaveValues but sends the XML to objOMan.FnFetchFrmDB instead,
    ''' and returns the first string of the reply.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrRtnMsg() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = arrRtnMsg(0)
            Call FnExecuteTask(False)
        Catch Ex As Exception
            Throw
        End Try
    End Function
#End Region
#Region "Function To Get Unauthorised Values"
    ''' <summary>
    ''' The steps match FnRetValues exactly, including the FnFetchFrmDB call. The request therefore
    ''' differs only by what the controls, ColnEntVar, dsFlds, blnAllowOverride and objOMan hold
    ''' when it is called.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrRtnMsg() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = arrRtnMsg(0)
            Call FnExecuteTask(False)
        Catch Ex As Exception
            Throw
        End Try
    End Function
#End Region
#Region "Function To Get History Values"
    ''' <summary>
    ''' Same steps and same FnFetchFrmDB call as FnRetValues. Only the return variable's name
    ''' differs.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrRtnMsg() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = arrRtnMsg(0)
            Call FnExecuteTask(False)
        Catch Ex As Exception
            Throw
        End Try
    End Function
#End Region
#Region "Function To Get Draft Values"
    ''' <summary>
    ''' Same steps and same FnFetchFrmDB call as FnRetValues. Only the return variable's name
    ''' differs.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrRtnMsg() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = arrRtnMsg(0)
            Call FnExecuteTask(False)
        Catch Ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Function To delete Values"
    ''' <summary>
    ''' Deletes through objOMan.FnDeleteFrmDB. The whole screen is still copied into dsFlds and
    ''' sent, not just the key fields.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrDelMsg() As String = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrDelMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = arrDelMsg(0)
            Call FnExecuteTask(False)
        Catch Ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Function To Assign key values to session"
    ''' <summary>
    ''' This builds one separator-joined string under the session key StrScrId &amp; "CALLED".
    ''' The fields are the screen id, "E", the parent toolbar action, branch, product and account,
    ''' in that order. Anything that splits this string depends on the order. The account is last
    ''' and has no trailing separator.
    ''' </summary>
    Public Function ProcAsgnKeyFldValToSes()
        Try
            ' The screen id is field 2 of the hidden query-string value. It is both the key
            ' prefix and the first field of the string.
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Plain assignment starts the string afresh, so a value from an earlier call is
            ' replaced, and the lines below append to it. Writing the separator as <sep>, screen
            ' S01 with action A, branch 10, product P1 and account 55 gives
            ' S01<sep>E<sep>A<sep>10<sep>P1<sep>55.
            Session(StrScrId & "CALLED") = StrScrId & StrSeperator
            Session(StrScrId & "CALLED") += "E" & StrSeperator
            ' The toolbar action is read from a second session key built from the same screen id,
            ' so it must have been stored under StrScrId & "PrntTlBarAXN".
            Session(StrScrId & "CALLED") += Session(StrScrId & "PrntTlBarAXN") + StrSeperator
            ' The visible TXT key boxes are used here, not the D-prefixed ones that
            ' FnAssignToDataset also copies.
            Session(StrScrId & "CALLED") += TXTBrID.Text & StrSeperator
            Session(StrScrId & "CALLED") += TXTPrdID.Text & StrSeperator
            Session(StrScrId & "CALLED") += TXTAcctID.Text


        Catch Ex As Exception
            Throw
        End Try

    End Function

#End Region

#Region "Function To Create Tables in Dataset"
    ''' <summary>
    ''' Replaces dsFlds with a new DataSet each time, discarding anything it held. The table and
    ''' column names must match the strings used by FnAssignToDataset and FnRetriveFromDs, since
    ''' those look them up by name.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            dsFlds = New DataSet()
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("LON_tInstEnt")
            ' The row is added before its columns. ADO.NET fills columns added later with DBNull
            ' for rows already present, so every field of this row starts as DBNull.
            Dim drInstEnt As DataRow = dsFlds.Tables("LON_tInstEnt").NewRow
            dsFlds.Tables("LON_tInstEnt").Rows.Add(drInstEnt)
            Dim dc As DataColumnCollection = dsFlds.Tables("LON_tInstEnt").Columns
            With dc
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                ' CusID_FK carries the typed customer (TXTCusID) to the object manager and is read
                ' back into HDNCusID_FK.
                .Add("BrID_FK", Type.GetType("System.String"))
                .Add("PrdID_FK", Type.GetType("System.String"))
                .Add("CusID_FK", Type.GetType("System.String"))
                ' FnAssignToDataset never writes DCusID, yet FnRetriveFromDs reads it into
                ' DTXTCusID. It keeps whatever the row already holds and is DBNull right after
                ' this method.
                .Add("DCusID", Type.GetType("System.String"))
                .Add("AcctLevelAdd", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                ' MnuId is filled from HdnMenuID on the way out but is not read back into any
                ' control.
                .Add("MnuId", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROL")
            Dim drTblControl As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(drTblControl)
            dc = dsFlds.Tables("TBLCONTROL").Columns

            With dc
                .Add("DODeedDt", Type.GetType("System.String"))
                .Add("DOCDt", Type.GetType("System.String"))
                .Add("DOMDt", Type.GetType("System.String"))
                .Add("DOMDt1", Type.GetType("System.String"))
                .Add("DOMDt2", Type.GetType("System.String"))
                .Add("DOMDt3", Type.GetType("System.String"))
                .Add("EcumFrmDt", Type.GetType("System.String"))
                .Add("EcumToDt", Type.GetType("System.String"))
                .Add("FurEcumFrmDt", Type.GetType("System.String"))
                .Add("FurEcumToDt", Type.GetType("System.String"))
                .Add("Pincode", Type.GetType("System.String"))
                .Add("DocType", Type.GetType("System.String"))
                .Add("SubReg", Type.GetType("System.String"))
                .Add("DocNum", Type.GetType("System.String"))
                .Add("MortBy", Type.GetType("System.String"))
                .Add("District", Type.GetType("System.String"))
                .Add("Taluka", Type.GetType("System.String"))
                .Add("Original", Type.GetType("System.String"))
                .Add("Perfect", Type.GetType("System.String"))
                .Add("Borrower", Type.GetType("System.String"))
                .Add("Docno", Type.GetType("System.String"))
                ' FnAssignToDataset writes "DtDoc" and FnRetriveFromDs reads "DTDOC". DataRow
                ' lookup by name falls back to a case-insensitive match, so both reach this
                ' column. Renaming it, or adding a column whose name differs only by case, would
                ' change which column those lookups reach.
                .Add("DTDOc", Type.GetType("System.String"))
                .Add("Subregoff", Type.GetType("System.String"))
                .Add("Lstdt", Type.GetType("System.String"))
                .Add("ECFRMDT", Type.GetType("System.String"))
                .Add("ECTODT", Type.GetType("System.String"))
                .Add("RECPT", Type.GetType("System.String"))
                ' These two columns take their values from hidden fields and are written back to
                ' the same hidden fields, so they survive a round trip without any visible
                ' control.
                .Add("AddressHdn", Type.GetType("System.String"))
                .Add("AddressRdOnly", Type.GetType("System.String"))

            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            Dim drtblcontroldef As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drtblcontroldef)
            dc = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dc
                ' This table copies four hidden fields out and back unchanged. Nothing in this
                ' file interprets them.
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))

            End With

            dsFlds.Tables.Add("TBLOMTASK")
            Dim drtaskgrp As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(drtaskgrp)
            dc = dsFlds.Tables("TBLOMTASK").Columns
            With dc
                ' No control writes these columns. The row is passed to ProcClearOMTaskDS before
                ' each server call and to FnGetOMTaskGroup when controls are loaded.
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch Ex As Exception
            Throw
        End Try
    End Function
#End Region
#Region "Function To Assign textbox values to dsFlds"
    ''' <summary>
    ''' Copies every data control into row 0 of its table. Rows after the first are left as they
    ''' are. The four tables must exist, because only missing rows are created here.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim drInstEnt As DataRow
            ' Rows(0) throws on an empty table, so a blank row is added first. The same guard
            ' repeats for each table here and in FnRetriveFromDs.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                drInstEnt = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(drInstEnt)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DTXTPrdID.Text
                .Item("PrdID") = TXTPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text
                .Item("AcctID") = TXTAcctID.Text
                .Item("BrID_FK") = HDNBrID_FK.Value
                .Item("PrdID_FK") = HDNPrdID_FK.Value
                .Item("CusID_FK") = TXTCusID.Text
                ' The checkbox state goes through FnRtnBlnValue, and FnSetBlnValue reads it back.
                ' Both must agree on the stored form.
                .Item("AcctLevelAdd") = FnRtnBlnValue(CHKAcctLevelAdd)
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("MnuId") = HdnMenuID.Value
            End With

            Dim drtlcntrl As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drtlcntrl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drtlcntrl)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DODeedDt") = TTDDODeedDt.Text
                .Item("DOCDt") = TTDDOCDt.Text
                .Item("DOMDt") = TTDDOMDt.Text
                .Item("DOMDt1") = TTDDOMDt1.Text
                .Item("DOMDt2") = TTDDOMDt2.Text
                .Item("DOMDt3") = TTDDOMDt3.Text
                .Item("EcumFrmDt") = TTDEcumFrmDt.Text
                .Item("EcumToDt") = TTDEcumToDt.Text
                .Item("FurEcumFrmDt") = TTDFurEcumFrmDt.Text
                .Item("FurEcumToDt") = TTDFurEcumToDt.Text
                .Item("Pincode") = TXTPincode.Text
                .Item("DocType") = TXTDocType.Text
                .Item("SubReg") = TXTSubReg.Text
                ' NumericValue is stored here, but FnRetriveFromDs writes the stored text back
                ' into TTNDocNum.Text.
                .Item("DocNum") = TTNDocNum.NumericValue
                ' SelectedItem is Nothing when no item is selected, so this list, and CBOBorrower
                ' below, must have a selection before this method runs.
                .Item("MortBy") = CBOMortBy.SelectedItem.Value.ToString
                .Item("District") = TXTDistrict.Text
                .Item("Taluka") = TXTTaluka.Text
                .Item("Original") = TTDEPORIGI.Text
                .Item("Perfect") = TTDTPERFECT.Text
                .Item("Borrower") = CBOBorrower.SelectedItem.Value.ToString
                .Item("Docno") = TXTDOCNO.Text
                ' "DtDoc" reaches the column declared as "DTDOc" through the case-insensitive name
                ' lookup.
                .Item("DtDoc") = TTDTDOC.Text
                .Item("Subregoff") = TXTSubregoffice.Text
                .Item("Lstdt") = TTLSTDT.Text
                .Item("ECFRMDT") = TTDECFRMDT.Text
                .Item("ECTODT") = TTDECTODT.Text
                .Item("RECPT") = TTDRECPT.Text
                .Item("AddressHdn") = HDNAddressHdn.Value
                .Item("AddressRdOnly") = HDNAddressRdOnly.Value
            End With


            Dim drtblCtrlDef As DataRow
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drtblCtrlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drtblCtrlDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value
            End With

            Dim drOMTask As DataRow
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If

            ' Runs only after TBLOMTASK is sure to have a row, and after all other tables are
            ' filled.
            Call ProcClearOMTaskDS(dsFlds)

        Catch Ex As Exception
            ' Rethrown as is. Fields written before the failing line keep their new values in
            ' dsFlds, and later fields keep their old ones.
            Throw
        End Try

    End Function
#End Region
#Region "Function To Assign dsFlds values to textboxes"
    ''' <summary>
    ''' The reverse of FnAssignToDataset. It fills the status labels from FnRtnColValue, then loads
    ''' every control from row 0 of its table. A table with no row gets a blank one, so its controls
    ''' receive FnChkDBNull's result for DBNull.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            ' InnerText is HTML-encoded when rendered, so status text cannot inject markup into
            ' the labels.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim drInstEnt As DataRow
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                drInstEnt = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(drInstEnt)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
                TXTPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                HDNBrID_FK.Value = FnChkDBNull(.Item("BrID_FK"), "String")
                HDNPrdID_FK.Value = FnChkDBNull(.Item("PrdID_FK"), "String")
                HDNCusID_FK.Value = FnChkDBNull(.Item("CusID_FK"), "String")
                DTXTCusID.Text = FnChkDBNull(.Item("DCusID"), "String")
                ' FnSetBlnValue turns the stored string back into the checkbox state that
                ' FnRtnBlnValue produced.
                FnSetBlnValue(CHKAcctLevelAdd, FnChkDBNull(.Item("AcctLevelAdd"), "String"))
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
            End With

            Dim drtlcntrl As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drtlcntrl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drtlcntrl)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                TTDDODeedDt.Text = FnChkDBNull(.Item("DODeedDt"), "String")
                TTDDOCDt.Text = FnChkDBNull(.Item("DOCDt"), "String")
                TTDDOMDt.Text = FnChkDBNull(.Item("DOMDt"), "String")
                TTDDOMDt1.Text = FnChkDBNull(.Item("DOMDt1"), "String")
                TTDDOMDt2.Text = FnChkDBNull(.Item("DOMDt2"), "String")
                TTDDOMDt3.Text = FnChkDBNull(.Item("DOMDt3"), "String")
                TTDEcumFrmDt.Text = FnChkDBNull(.Item("EcumFrmDt"), "String")
                TTDEcumToDt.Text = FnChkDBNull(.Item("EcumToDt"), "String")
                TTDFurEcumFrmDt.Text = FnChkDBNull(.Item("FurEcumFrmDt"), "String")
                TTDFurEcumToDt.Text = FnChkDBNull(.Item("FurEcumToDt"), "String")
                TXTPincode.Text = FnChkDBNull(.Item("Pincode"), "String")
                TXTDocType.Text = FnChkDBNull(.Item("DocType"), "String")
                TXTSubReg.Text = FnChkDBNull(.Item("SubReg"), "String")
                ' The stored value is written to Text, while FnAssignToDataset reads NumericValue.
                TTNDocNum.Text = FnChkDBNull(.Item("DocNum"), "String")
                ' Clearing first leaves exactly one item selected after the next line, even if an
                ' earlier item was already marked.
                CBOMortBy.ClearSelection()
                ' FindByValue returns Nothing when no item's Value equals the stored string, and
                ' .Selected is set on the result directly. So the stored MortBy must match a list
                ' value exactly.
                CBOMortBy.Items.FindByValue(FnChkDBNull(.Item("MortBy"), "String")).Selected = True
                TXTDistrict.Text = FnChkDBNull(.Item("District"), "String")
                TXTTaluka.Text = FnChkDBNull(.Item("Taluka"), "String")
                ' "DTDOC" reaches the "DTDOc" column through the case-insensitive name lookup.
                TTDTDOC.Text = FnChkDBNull(.Item("DTDOC"), "String")
                TXTSubregoffice.Text = FnChkDBNull(.Item("Subregoff"), "String")
                TXTDOCNO.Text = FnChkDBNull(.Item("Docno"), "String")
                TTLSTDT.Text = FnChkDBNull(.Item("Lstdt"), "String")
                TTDTPERFECT.Text = FnChkDBNull(.Item("Perfect"), "String")
                TTDEPORIGI.Text = FnChkDBNull(.Item("Original"), "String")
                CBOBorrower.ClearSelection()
                ' Same rule as CBOMortBy: the stored Borrower must match one of the list's values,
                ' or this line throws.
                CBOBorrower.Items.FindByValue(FnChkDBNull(.Item("Borrower"), "String")).Selected = True

                TTDECFRMDT.Text = FnChkDBNull(.Item("ECFRMDT"), "String")
                TTDECTODT.Text = FnChkDBNull(.Item("ECTODT"), "String")
                TTDRECPT.Text = FnChkDBNull(.Item("RECPT"), "String")
                HDNAddressHdn.Value = FnChkDBNull(.Item("AddressHdn"), "String")
                HDNAddressRdOnly.Value = FnChkDBNull(.Item("AddressRdOnly"), "String")
            End With

            Dim drtblCtrlDef As DataRow
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drtblCtrlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drtblCtrlDef)
            End If
            ' Restores the four hidden fields so their values return on the next post.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            Dim drOMTask As DataRow
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            ' Called only after every control has been loaded from dsFlds, with the whole dataset
            ' rather than just TBLOMTASK.
            Call FnGetOMTaskGroup(dsFlds)


        Catch Ex As Exception

            ' Rethrown unchanged. Controls filled before the failing line keep their new values,
            ' and later ones keep their previous values.
            Throw
        End Try

    End Function
#End Region
#Region "Function To Clear Textbox Data"
    Public Function FnClearParentFrmCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#End Region

End Class
