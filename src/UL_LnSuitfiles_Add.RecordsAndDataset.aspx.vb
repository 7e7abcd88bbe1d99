' Backs a screen whose inputs are mirrored in a DataSet named DETAIL and exchanged with a back end
' as XML. FnInitDataset builds dsFlds with four tables of one row each, with every column typed as
' String. It has to run before FnAssignToDataset, which finds the tables by name and copies the
' current control values into row 0. Each database function then follows the same order: assign,
' stamp evDateTime, serialize dsFlds through objXmlMsg, call objOMan, pass the second reply
' element back through objXmlMsg with dsFlds, return the first element, and call
' FnExecuteTask(False). ProcAsgnKeyFldValToSes separately stores the branch, product and account
' keys in session for a called screen.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI.WebControls
Imports System.web.UI
Imports System.Web.HttpServerUtility
Imports Microsoft.VisualBasic.DateAndTime
Imports System.String
Imports System.Web.UI.HtmlControls
Imports System.Math

Imports Microsoft.VisualBasic.CompilerServices

Imports Calnono.Supreme.Container.DAL
Imports Calnono.Supreme.HTMLHelper.BrnchSlct
Imports Calnono.Supreme.CtlLib
Imports Calnono.Supreme.CtlLib.Lookup
Imports Calnono.Supreme.Container.Dataset


Partial Public Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page

#Region "Procedure Main"


#Region "Function to Check Mandatroy fields if any Values"


#Region "Function to set values in Database"

    ''' <summary>
    ''' Sends the current screen values to objOMan.FnSetToDB. With no As clause the function returns
    ''' Object, which here carries the first element of the reply array. The reply must have at
    ''' least two elements; a shorter array throws IndexOutOfRangeException at the parse step, and
    ''' that exception leaves through the Catch below.
    ''' </summary>
    Public Function FnSaveValues() 'Base
        Try
            Dim strArrValues() As String
            FnAssignToDataset()
            ' Now is read once so the date part and the time part come from the same instant;
            ' reading it twice could straddle midnight and pair one day's date with the next day's
            ' time.
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, then two spaces, then the TimeSpan
            ' text of the time of day. At 14:05:09.5 the time part is 14:05:09.5000000, but at an
            ' exact second it has no fraction (14:05:09), so the stamp's length varies.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + (dtNow.TimeOfDay.ToString), False) 'Except Date Coltypes other colvalue passed in format.
            ' FuncSetXMLString builds the request from ColnEntVar and dsFlds, so FnAssignToDataset
            ' and the stamp above must run first or stale values are sent; blnAllowOverride is
            ' passed through unchanged.
            strArrValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 of the reply goes back through objXmlMsg together with the same dsFlds,
            ' StrRtnErrMsg and StrDetXmlSchema, so after this line the dataset may hold reply
            ' values rather than what the user typed.
            objXmlMsg.FuncGetXMLString(strArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strArrValues(0)
            ' FnExecuteTask runs only after a reply has been parsed; an exception in any earlier
            ' step skips it.
            FnExecuteTask(False)
        Catch
            ' Rethrows without wrapping, keeping the original stack trace; nothing is rolled back,
            ' so dsFlds may already be partly updated.
            Throw
        End Try
    End Function

#End Region

#Region "Function to Retrieve values from Database"

    ''' <summary>
    ''' Same sequence as FnSaveValues, but the request goes to FnFetchFrmDB and the result is typed
    ''' As String.
    ''' </summary>
    Public Function FnRetValues() As String 'Inputs-Base 
        Try
            Dim strArrValues() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + (dtNow.TimeOfDay.ToString), False) 'Except Date Coltypes other colvalue passed in format.
            ' The request is built from the same three inputs as the save path; only the objOMan
            ' method differs, so what is fetched depends on the contents of dsFlds and ColnEntVar.
            strArrValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strArrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to Retrieve unauthorised values"

    ''' <summary>
    ''' Identical to FnRetValues step for step, including the FnFetchFrmDB call. Nothing in the body
    ''' sets this request apart, so any difference in what comes back follows from the state of
    ''' ColnEntVar, dsFlds or blnAllowOverride at the time of the call.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            Dim strArrValues() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + (dtNow.TimeOfDay.ToString), False) 'Except Date Coltypes other colvalue passed in format.
            strArrValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strArrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to Retrieve Rejected values"

    ''' <summary>
    ''' Another copy of the fetch sequence; like FnGetUnauthorised, the body adds no input of its
    ''' own beyond what FnAssignToDataset copies and the evDateTime stamp.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            Dim strArrValues() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + (dtNow.TimeOfDay.ToString), False) 'Except Date Coltypes other colvalue passed in format.
            strArrValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strArrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region


#Region "Function to Retrieve Draft values from Enquiry Screen"

    ''' <summary>
    ''' A fourth copy of the fetch sequence, returning element 0 of the FnFetchFrmDB reply as a
    ''' String.
    ''' </summary>
    Public Function FnGetDraftValues() As String 'Inputs-Base 
        Try
            Dim strArrValues() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + (dtNow.TimeOfDay.ToString), False) 'Except Date Coltypes other colvalue passed in format.
            strArrValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strArrValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to Delete values in Database"

    ''' <summary>
    ''' Same sequence, routed to FnDeleteFrmDB. The request carries whatever FnAssignToDataset
    ''' copied from the screen, including the branch, product and account boxes.
    ''' </summary>
    Public Function FnDeleteValues() As String 'Inputs-Base
        Try
            Dim strArrValues() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + (dtNow.TimeOfDay.ToString), False) 'Except Date Coltypes other colvalue passed in format.
            strArrValues = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArrValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strArrValues(0)
            ' As in the other paths, the reply is parsed back into dsFlds before FnExecuteTask
            ' runs, so a delete reply can change what the dataset holds.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#End Region

#End Region

#Region "Key Field Value Assgning to Session - ProcAsgnKeyFldValToSes"

    ''' <summary>
    ''' Writes one session string under the key strScreenId &amp; "CALLED". In order, it holds
    ''' strScreenId, "E", the parent toolbar action, branch, product and account, joined by
    ''' StrSeperator with no separator after the account. With "~" as the separator it reads
    ''' "&lt;screen&gt;~E~&lt;action&gt;~&lt;branch&gt;~&lt;product&gt;~&lt;account&gt;". Anything
    ''' that splits this string depends on that order.
    ''' </summary>
    Public Function ProcAsgnKeyFldValToSes()
        ' Every step writes the same session key, so a failure partway through leaves a partial
        ' string in session; the Catch rethrows without clearing it.
        Try
            ' The screen id both names the session keys and starts the stored value, so each
            ' screen id has its own CALLED and PrntTlBarAXN entries.
            Dim strScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Plain assignment here rather than +=, so a string left under this key by an earlier
            ' call is replaced, not appended to.
            Session(strScreenId & "CALLED") = strScreenId & StrSeperator
            Session(strScreenId & "CALLED") += "E" & StrSeperator 'TEMPLATE FOR OTHER SCREENS -  THIS SCREEN ONLY E - ENQUIRY TEMPLATE IS POSSIBLE FOR OTHER TRACKING CALL UP SCREENS.
            ' Reads the parent toolbar action stored under the same screen-id prefix; session
            ' values are Object, so this concatenation is late-bound.
            Session(strScreenId & "CALLED") += Session(strScreenId & "PrntTlBarAXN") + StrSeperator
            ' Branch, product and account are taken from the TXT boxes, not from the D-prefixed
            ' boxes that FnAssignToDataset also copies.
            Session(strScreenId & "CALLED") += TXTBrID.Text & StrSeperator
            Session(strScreenId & "CALLED") += TXTPrdID.Text & StrSeperator
            Session(strScreenId & "CALLED") += TXTAcctID.Text
        Catch
            Throw
        End Try

    End Function

#End Region

#Region "Dataset Definition -FnInitDataset"


    ''' <summary>
    ''' Replaces dsFlds with a new DataSet on every call, so values or reply data from earlier calls
    ''' are dropped. Each table gets its single row before its columns exist; columns added
    ''' afterwards still apply to that row, and its cells stay DBNull until FnAssignToDataset fills
    ''' them.
    ''' </summary>
    Public Function FnInitDataset() 'Base
        Try
            Dim dtTblRow As DataRow
            Dim dtTblColls As DataColumnCollection

            dsFlds = New DataSet
            ' DataSetName sets the root element name used when a DataSet writes itself as XML.
            dsFlds.DataSetName = "DETAIL"
            ' Table names are the keys every later lookup uses. Tables(name) returns Nothing for
            ' an unknown name, so a renamed table shows up as a NullReferenceException in
            ' FnAssignToDataset.
            dsFlds.Tables.Add("LON_tInstEnt")


            dtTblRow = dsFlds.Tables("LON_tInstEnt").NewRow
            dsFlds.Tables("LON_tInstEnt").Rows.Add(dtTblRow)
            dtTblColls = dsFlds.Tables("LON_tInstEnt").Columns


            ' Every column is String, so dates, amounts and flags all travel as text, and no type
            ' check happens on assignment. Each D-prefixed column pairs with a plain one;
            ' FnAssignToDataset fills them from the DTXT and TXT boxes respectively.
            dtTblColls.Add("DBrID", Type.GetType("System.String"))
            dtTblColls.Add("BrID", Type.GetType("System.String"))
            dtTblColls.Add("DPrdID", Type.GetType("System.String"))
            dtTblColls.Add("PrdID", Type.GetType("System.String"))
            dtTblColls.Add("DAcctID", Type.GetType("System.String"))
            dtTblColls.Add("AcctID", Type.GetType("System.String"))
            dtTblColls.Add("BrID_FK", Type.GetType("System.String"))
            dtTblColls.Add("PrdID_FK", Type.GetType("System.String"))
            dtTblColls.Add("CusID_FK", Type.GetType("System.String"))
            dtTblColls.Add("DCusID", Type.GetType("System.String"))
            dtTblColls.Add("AcctLevelAdd", Type.GetType("System.String"))
            dtTblColls.Add("OprBrID", Type.GetType("System.String"))
            dtTblColls.Add("MnuId", Type.GetType("System.String"))
            dtTblColls = Nothing

            ' TBLCONTROL holds one column per data-entry control. A column must be declared here
            ' before FnAssignToDataset writes it, because DataRow.Item with an unknown name throws
            ' ArgumentException.
            dsFlds.Tables.Add("TBLCONTROL")
            dtTblRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dtTblRow)
            dtTblColls = dsFlds.Tables("TBLCONTROL").Columns

            dtTblColls.Add("ttsfplintamt", Type.GetType("System.String")) 'Textbox
            dtTblColls.Add("CBOFSARFAESIINITD", Type.GetType("System.String")) 'Combobox
            dtTblColls.Add("TTDAOFNOTICEISSEDT", Type.GetType("System.String")) 'TextBox With Date
            dtTblColls.Add("TTDAOFPOSSIONDT", Type.GetType("System.String")) 'TextBox With Date
            dtTblColls.Add("TTDAOFSALEDT", Type.GetType("System.String")) 'TextBox With Date
            dtTblColls.Add("ttsfVALOFPROPERTY", Type.GetType("System.String")) 'Textbox
            dtTblColls.Add("CBOFMULFINANCE", Type.GetType("System.String")) 'Combobox
            dtTblColls.Add("CBOFRAUD", Type.GetType("System.String")) 'Combobox

            'NEW ADDED AS ON 25NOV2011
            dtTblColls.Add("PRELIMIN", Type.GetType("System.String"))
            dtTblColls.Add("Final", Type.GetType("System.String"))
            dtTblColls.Add("FDP", Type.GetType("System.String"))
            dtTblColls.Add("DN1", Type.GetType("System.String"))
            dtTblColls.Add("DN2", Type.GetType("System.String"))
            dtTblColls.Add("DN3", Type.GetType("System.String"))
            dtTblColls.Add("DN4", Type.GetType("System.String"))
            dtTblColls.Add("TTVAL", Type.GetType("System.String"))

            dtTblColls.Add("Nature", Type.GetType("System.String"))
            dtTblColls.Add("Forced", Type.GetType("System.String"))
            dtTblColls.Add("EXEC", Type.GetType("System.String"))
            dtTblColls.Add("TTDSYM", Type.GetType("System.String"))
            dtTblColls.Add("TTDCJM", Type.GetType("System.String"))
            dtTblColls.Add("TTDPublic", Type.GetType("System.String"))

            ' Three parallel groups follow, suffixed 1, 2 and 3, each with eight fields. The first
            ' group's public column is TTDPublic, declared above; the second and third groups use
            ' TTDPublic2 and TTDPublic3.
            dtTblColls.Add("TTDSN1", Type.GetType("System.String"))
            dtTblColls.Add("TTDDA1", Type.GetType("System.String"))
            dtTblColls.Add("TTDRP1", Type.GetType("System.String"))
            dtTblColls.Add("TTNO1", Type.GetType("System.String"))
            dtTblColls.Add("TTName1", Type.GetType("System.String"))
            dtTblColls.Add("TTBID1", Type.GetType("System.String"))
            dtTblColls.Add("TTDCERT1", Type.GetType("System.String"))


            dtTblColls.Add("TTDPublic2", Type.GetType("System.String"))
            dtTblColls.Add("TTDSN2", Type.GetType("System.String"))
            dtTblColls.Add("TTDDA2", Type.GetType("System.String"))
            dtTblColls.Add("TTDRP2", Type.GetType("System.String"))
            dtTblColls.Add("TTNO2", Type.GetType("System.String"))
            dtTblColls.Add("TTName2", Type.GetType("System.String"))
            dtTblColls.Add("TTBID2", Type.GetType("System.String"))
            dtTblColls.Add("TTDCERT2", Type.GetType("System.String"))


            dtTblColls.Add("TTDPublic3", Type.GetType("System.String"))
            dtTblColls.Add("TTDSN3", Type.GetType("System.String"))
            dtTblColls.Add("TTDDA3", Type.GetType("System.String"))
            dtTblColls.Add("TTDRP3", Type.GetType("System.String"))
            dtTblColls.Add("TTNO3", Type.GetType("System.String"))
            dtTblColls.Add("TTName3", Type.GetType("System.String"))
            dtTblColls.Add("TTBID3", Type.GetType("System.String"))
            dtTblColls.Add("TTDCERT3", Type.GetType("System.String"))

            ' TTDEM1 to TTDEM4 and TTRES1 to TTRES3 are numbered sets; FnAssignToDataset copies
            ' each one from the control of the same name.
            dtTblColls.Add("TTDEM1", Type.GetType("System.String"))
            dtTblColls.Add("TTDEM2", Type.GetType("System.String"))
            dtTblColls.Add("TTDEM3", Type.GetType("System.String"))
            dtTblColls.Add("TTDEM4", Type.GetType("System.String"))

            dtTblColls.Add("TTRES1", Type.GetType("System.String")) 'TextBox

            dtTblColls.Add("TTRES2", Type.GetType("System.String")) 'TextBox

            dtTblColls.Add("TTRES3", Type.GetType("System.String")) 'TextBox
            dtTblColls.Add("TTMeasure", Type.GetType("System.String"))
            dtTblColls.Add("TTBorder", Type.GetType("System.String"))
            dtTblColls.Add("TTEAST", Type.GetType("System.String"))
            dtTblColls.Add("TTWEST", Type.GetType("System.String"))
            dtTblColls.Add("TTNORTH", Type.GetType("System.String"))
            dtTblColls.Add("TTSouth", Type.GetType("System.String"))
            dtTblColls.Add("Mulremark1", Type.GetType("System.String"))
            dtTblColls.Add("Mulremark2", Type.GetType("System.String"))
            dtTblColls.Add("Mulremark", Type.GetType("System.String"))
            dtTblColls.Add("Mulremark3", Type.GetType("System.String"))

            dtTblColls.Add("TXTADD", Type.GetType("System.String"))
            dtTblColls.Add("cbopossesion", Type.GetType("System.String"))
            dtTblColls.Add("TTpublicationdt", Type.GetType("System.String"))
            dtTblColls.Add("TTDdateofsuit", Type.GetType("System.String"))
            dtTblColls.Add("TXTPlaintAmt", Type.GetType("System.String"))
            dtTblColls.Add("TXTNtrSuit", Type.GetType("System.String"))
            dtTblColls.Add("TXTSuitno", Type.GetType("System.String"))
            dtTblColls.Add("TXTpnladvcate", Type.GetType("System.String"))

            dtTblColls.Add("TXTApealno", Type.GetType("System.String"))
            dtTblColls.Add("TXTNmEnfragncy", Type.GetType("System.String"))
            dtTblColls.Add("TXTLitigtion", Type.GetType("System.String"))
            dtTblColls.Add("TXTcaseno", Type.GetType("System.String"))
            dtTblColls.Add("TXTNamecourt", Type.GetType("System.String"))
            dtTblColls.Add("TXTOutcmcase", Type.GetType("System.String"))
            dtTblColls.Add("TXTvalrname", Type.GetType("System.String"))
            '''''''''tt changes 
            dtTblColls.Add("TTDjdgmntord", Type.GetType("System.String"))
            dtTblColls.Add("TTDDtpostkn", Type.GetType("System.String"))
            dtTblColls.Add("TTDDtPhyDtpostkn", Type.GetType("System.String"))
            dtTblColls.Add("TTDjdgmntep", Type.GetType("System.String"))
            '''''''''end tt changes
            dtTblColls.Add("TXTappeal", Type.GetType("System.String"))
            dtTblColls.Add("TXTfdpCaseno", Type.GetType("System.String"))
            dtTblColls.Add("TXTepfail", Type.GetType("System.String"))
            ' These two address columns take their values from hidden fields rather than visible
            ' boxes.
            dtTblColls.Add("AddressHdn", Type.GetType("System.String"))
            dtTblColls.Add("AddressRdOnly", Type.GetType("System.String"))


            dtTblColls = Nothing

            ' TBLCONTROLDEF holds page-level values taken from hidden fields rather than from user
            ' input.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dtTblRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtTblRow)
            dtTblColls = dsFlds.Tables("TBLCONTROLDEF").Columns

            dtTblColls.Add("HDU_PK_ID", Type.GetType("System.String"))
            dtTblColls.Add("URL", Type.GetType("System.String"))
            dtTblColls.Add("DynTlBrChange", Type.GetType("System.String"))
            dtTblColls.Add("DisableAll", Type.GetType("System.String"))

            dtTblColls = Nothing

            ' TBLOMTASK holds per-control settings. FnAssignToDataset writes nothing into it; it
            ' only makes sure the row exists before passing dsFlds to ProcClearOMTaskDS.
            dsFlds.Tables.Add("TBLOMTASK")
            dtTblRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dtTblRow)
            dtTblColls = dsFlds.Tables("TBLOMTASK").Columns

            dtTblColls.Add("CTLID", Type.GetType("System.String"))
            dtTblColls.Add("ENABLE", Type.GetType("System.String"))
            dtTblColls.Add("VISIBLE", Type.GetType("System.String"))
            dtTblColls.Add("READONLY", Type.GetType("System.String"))
            dtTblColls.Add("ROWHIDE", Type.GetType("System.String"))
            dtTblColls.Add("CLEARCTL", Type.GetType("System.String"))
            dtTblColls.Add("FOCUSTOCTRL", Type.GetType("System.String"))
            dtTblColls = Nothing
            'Init Dataset
        Catch
            Throw
        End Try

    End Function

#End Region

#Region "Assign Cols to Dataset -FnAssignToDataset"

    ''' <summary>
    ''' Copies the screen into row 0 of each table, so FnInitDataset must have run first. An empty
    ''' table is given a new row, but extra rows are never removed, and anything past row 0 is left
    ''' as it was. Each database function calls this first, so the request reflects the controls at
    ''' that moment.
    ''' </summary>
    Public Function FnAssignToDataset() 'Inputs-Base
        'Entity types-Dedicated Dataset Table for each entity
        Try
            Dim dtTblRow As DataRow
            'Retain DsTblRowNew 
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                dtTblRow = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(dtTblRow)


            End If

            'Below Are System control Fields
            dtTblRow = dsFlds.Tables("LON_tInstEnt").Rows(0)
            ' Values are copied as raw text with no trimming or validation; an empty box stores an
            ' empty string, not DBNull.
            dtTblRow.Item("DBrID") = DTXTBrID.Text
            dtTblRow.Item("BrID") = TXTBrID.Text

            dtTblRow.Item("DPrdID") = DTXTPrdID.Text
            dtTblRow.Item("PrdID") = TXTPrdID.Text

            dtTblRow.Item("DAcctID") = DTXTAcctID.Text
            dtTblRow.Item("AcctID") = TXTAcctID.Text

            dtTblRow.Item("BrID_FK") = HdnBrID_FK.Value
            dtTblRow.Item("PrdID_FK") = HdnPrdID_FK.Value
            dtTblRow.Item("CusID_FK") = TXTCusID.Text
            ' The checkbox goes through FnRtnBlnValue, so the stored text is that function's
            ' result rather than the Checked property itself.
            dtTblRow.Item("AcctLevelAdd") = FnRtnBlnValue(CHKAcctLevelAdd)

            dtTblRow.Item("OprBrID") = HdnOprBrID.Value
            dtTblRow.Item("MnuId") = HdnMenuID.Value

            dtTblRow = Nothing

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dtTblRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dtTblRow)


            End If


            dtTblRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            dtTblRow.Item("ttsfplintamt") = ttsfplintamt.Text
            ' SelectedItem is Nothing when the list has no selection, and this line then throws
            ' NullReferenceException. The same holds for the other lists read this way.
            dtTblRow.Item("CBOFSARFAESIINITD") = CBOFSARFAESIINITD.SelectedItem.Value
            dtTblRow.Item("TTDAOFNOTICEISSEDT") = TTDAOFNOTICEISSEDT.Text
            dtTblRow.Item("TTDAOFPOSSIONDT") = TTDAOFPOSSIONDT.Text
            dtTblRow.Item("TTDAOFSALEDT") = TTDAOFSALEDT.Text
            dtTblRow.Item("ttsfVALOFPROPERTY") = ttsfVALOFPROPERTY.Text
            dtTblRow.Item("CBOFMULFINANCE") = CBOFMULFINANCE.SelectedItem.Value
            dtTblRow.Item("CBOFRAUD") = CBOFRAUD.SelectedItem.Value

            ' Some columns take a control with a different name, such as PRELIMIN from TTDPrelimin
            ' and FDP from TTFDP, so renaming either side means checking both ends.
            dtTblRow.Item("PRELIMIN") = TTDPrelimin.Text
            ' Some names differ in case from FnInitDataset, such as FINAL against Final and
            ' TTNORTh against TTNORTH. DataRow lookup by name falls back to a case-insensitive
            ' match when only one column matches, so these resolve to the declared columns.
            dtTblRow.Item("FINAL") = TTDFinal.Text
            dtTblRow.Item("FDP") = TTFDP.Text

            dtTblRow.Item("EXEC") = TTDEXEC.Text
            dtTblRow.Item("DN1") = TTDN1.Text
            dtTblRow.Item("DN2") = TTDN2.Text
            dtTblRow.Item("DN3") = TTDN3.Text
            dtTblRow.Item("DN4") = TTDN4.Text

            dtTblRow.Item("TTVAL") = TTVAl.Text
            dtTblRow.Item("TTDSYM") = TTDSYM.Text
            dtTblRow.Item("TTDCJM") = TTDCJM.Text
            dtTblRow.Item("TTDPUBLIC") = TTDPUBLIC.Text
            dtTblRow.Item("Nature") = TXTNature.Text
            dtTblRow.Item("Forced") = TxtForced.Text

            dtTblRow.Item("TTDSN1") = TTDSN1.Text
            dtTblRow.Item("TTDDA1") = TTDDA1.Text
            dtTblRow.Item("TTDRP1") = TTDRP1.Text
            dtTblRow.Item("TTNO1") = TTNO1.Text
            dtTblRow.Item("TTName1") = TTName1.Text
            dtTblRow.Item("TTBID1") = TTBID1.Text

            dtTblRow.Item("TTDCERT1") = TTDCert1.Text

            dtTblRow.Item("TTDSN2") = TTDSN2.Text
            dtTblRow.Item("TTDDA2") = TTDDA2.Text
            dtTblRow.Item("TTDRP2") = TTDRP2.Text
            dtTblRow.Item("TTNO2") = TTNO2.Text
            dtTblRow.Item("TTName2") = TTName2.Text
            dtTblRow.Item("TTBID2") = TTBID2.Text

            dtTblRow.Item("TTDCERT2") = TTDCert2.Text

            dtTblRow.Item("TTDPUBLIC2") = TTDPUBLIC2.Text

            dtTblRow.Item("TTDSN3") = TTDSN3.Text

            dtTblRow.Item("TTDDA3") = TTDDA3.Text

            dtTblRow.Item("TTDRP3") = TTDRP3.Text
            dtTblRow.Item("TTNO3") = TTNO3.Text

            dtTblRow.Item("TTName3") = TTName3.Text

            dtTblRow.Item("TTBID3") = TTBID3.Text

            dtTblRow.Item("TTDCERT3") = TTDCert3.Text

            dtTblRow.Item("TTDPUBLIC3") = TTDPUBLIC3.Text


            dtTblRow.Item("TTDEM1") = TTDEM1.Text
            dtTblRow.Item("TTDEM2") = TTDEM2.Text
            dtTblRow.Item("TTDEM3") = TTDEM3.Text
            dtTblRow.Item("TTDEM4") = TTDEM4.Text

            dtTblRow.Item("TTRES1") = TTRES1.Text

            dtTblRow.Item("TTRES2") = TTRES2.Text

            dtTblRow.Item("TTRES3") = TTRES3.Text
            dtTblRow.Item("TTMeasure") = TTMeasure.Text
            dtTblRow.Item("TTBorder") = TTBorder.Text
            dtTblRow.Item("TTEAST") = TTEAST.Text
            dtTblRow.Item("TTWEST") = TTWEST.Text
            dtTblRow.Item("TTNORTh") = TTNORTh.Text

            dtTblRow.Item("TTSouth") = TTSouth.Text

            dtTblRow.Item("TTSouth") = TTSouth.Text
            dtTblRow.Item("MulRemark1") = MULRemark1.Text
            dtTblRow.Item("MulRemark2") = MULRemark2.Text
            dtTblRow.Item("MulRemark3") = MULRemark3.Text
            dtTblRow.Item("MulRemark") = MULRemark.Text
            dtTblRow.Item("TXTADD") = TXTADD.Text
            dtTblRow.Item("TTpublicationdt") = TTpublicationdt.Text
            dtTblRow.Item("cbopossesion") = cbopossesion.SelectedItem.Value
            dtTblRow.Item("TTDdateofsuit") = TTDdateofsuit.Text
            dtTblRow.Item("TXTPlaintAmt") = TXTPlaintAmt.Text
            dtTblRow.Item("TXTNtrSuit") = TXTNtrSuit.Text
            dtTblRow.Item("TXTSuitno") = TXTSuitno.Text
            dtTblRow.Item("TXTpnladvcate") = TXTpnladvcate.Text

            dtTblRow.Item("TXTApealno") = TXTApealno.Text
            dtTblRow.Item("TXTNmEnfragncy") = TXTNmEnfragncy.Text
            dtTblRow.Item("TXTLitigtion") = TXTLitigtion.Text
            dtTblRow.Item("TXTcaseno") = TXTcaseno.Text
            dtTblRow.Item("TXTNamecourt") = TXTNamecourt.Text
            dtTblRow.Item("TXTOutcmcase") = TXTOutcmcase.Text
            dtTblRow.Item("TXTvalrname") = TXTvalrname.Text
            ''''''''''''tt changes
            dtTblRow.Item("TTDjdgmntord") = TTDjdgmntord.Text
            dtTblRow.Item("TTDDtpostkn") = TTDDtpostkn.Text
            dtTblRow.Item("TTDDtPhyDtpostkn") = TTDDtPhyDtpostkn.Text
            dtTblRow.Item("TTDjdgmntep") = TTDjdgmntep.Text
            '''''''''''''end
            dtTblRow.Item("TXTappeal") = TXTappeal.Text
            dtTblRow.Item("TXTfdpCaseno") = TXTfdpCaseno.Text
            dtTblRow.Item("TXTepfail") = TXTepfail.Text
            ' Hidden-field values are copied exactly as they arrived with the postback.
            dtTblRow.Item("AddressHdn") = HDNAddressHdn.Value
            dtTblRow.Item("AddressRdOnly") = HDNAddressRdOnly.Value
            dtTblRow = Nothing

            'Entity types-Dedicated Dataset Table for each entity
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dtTblRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtTblRow)
            End If

            'Below Are System control Fields
            dtTblRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' Like the other tables, TBLCONTROLDEF is only read and written through row 0.
            dtTblRow.Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
            dtTblRow.Item("URL") = HDN_URL.Value
            dtTblRow.Item("DynTlBrChange") = HdnDynTlBrChange.Value
            dtTblRow.Item("DisableAll") = HDNDisableAll.Value

            dtTblRow = Nothing

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dtTblRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dtTblRow)
            End If
            ' Runs last, once TBLOMTASK is known to have a row, and receives the whole dataset
            ' rather than just that table.
            ProcClearOMTaskDS(dsFlds)

        Catch

            ' Rethrows unchanged; tables written before the failure keep their new values, so
            ' dsFlds can be left half-updated.
            Throw

        End Try
    End Function

#End Region

End Class
