' Code-behind for a web page that keeps the page's field values in one DataSet, dsFlds, and
' exchanges it with a server object, objOMan, as XML. FnInitDataset builds dsFlds as four
' string-only tables with one row each. Each round-trip method runs the same steps: fill the
' dataset, stamp the time, turn it into XML with objXmlMsg, send it to objOMan, then load the
' reply back into dsFlds and run FnExecuteTask. The methods share page-level state: dsFlds,
' ColnEntVar, the error-message strings, StrDetXmlSchema and blnAllowOverride. FnInitDataset is
' the only code here that creates dsFlds, so it has to run before any round trip.
' ProcAsgnKeyFldValToSes writes the record's key values into session state.
Imports System.Web.UI.WebControls
Imports System.Web.Util
Imports System.Math
Imports ClsNoConversion
Imports System.String
Imports System.Data.OleDb
Imports System.Security.Cryptography
Partial Public Class UL_LnSarfaesi_Add
    Inherits System.Web.UI.Page

#Region " Procedure For Java Script  Build Up  "
    ''' <summary>
    ''' Sends the page's current values to objOMan through FnSetToDB and returns the first element
    ''' of its reply. Unlike the fetch and delete methods, it is declared As Object, so callers
    ''' receive the string typed as Object.
    ''' </summary>
    Public Function FnSaveValues() As Object
        Try
            Dim AlRetValues As String()
            ' The page values go into dsFlds first, so the time stamp below is added on top of
            ' them and nothing written here is lost before serialization.
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then TimeSpan.ToString
            ' of the time of day. For example, at 14:05:09.5 the time part is "14:05:09.5000000".
            ' The last argument passes False to FnChangeColValues.
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' FuncSetXMLString builds the request from ColnEntVar and dsFlds and may report
            ' through StrErrMsg. blnAllowOverride goes along unchanged. The reply must hold at
            ' least two strings, or the indexing below throws IndexOutOfRangeException.
            AlRetValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 of the reply is parsed back into ColnEntVar and dsFlds, so after this call
            ' the dataset holds the server's values rather than the ones that were sent.
            Call objXmlMsg.FuncGetXMLString(AlRetValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Element 0 is the function's result. It is assigned before FnExecuteTask, so an
            ' exception in that call still propagates instead of returning.
            FnSaveValues = AlRetValues(0)
            ' Runs only after dsFlds has been reloaded, so it works on the returned values.
            Call FnExecuteTask(False)
        Catch
            ' A bare Throw rethrows the original exception with its stack trace intact. The Try
            ' block adds no handling of its own.
            Throw
        End Try
    End Function
#End Region

#Region " Return Values   "
    ''' <summary>
    ''' Runs the same sequence as FnSaveValues but calls FnFetchFrmDB, and it declares a String
    ''' result.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            Dim AlRetValues As String()
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' The request is built from whatever key fields FnAssignToDataset placed in dsFlds.
            ' The whole dataset, including TBLCONTROL, is replaced by the reply on the next line.
            AlRetValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            Call objXmlMsg.FuncGetXMLString(AlRetValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnRetValues = AlRetValues(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Get Unauthorised Values "
    ''' <summary>
    ''' The body is the same as FnRetValues: same FnFetchFrmDB call with the same arguments. Any
    ''' difference in the returned records has to come from state set before the call, not from this
    ''' method.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            Dim AlRetValues As String()
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            AlRetValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(AlRetValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = AlRetValues(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Get History Values"
    ''' <summary>
    ''' Also the same as FnRetValues. It passes no extra argument that would mark the request as a
    ''' history lookup.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            Dim AlRetValues As String()
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            AlRetValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(AlRetValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = AlRetValues(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Get Draft Values"
    ''' <summary>
    ''' Same sequence as FnRetValues. It uses FnFetchFrmDB with the shared arguments and returns
    ''' element 0 of the reply.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            Dim AlRetValues As String()
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            AlRetValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(AlRetValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = AlRetValues(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Delete Values  "
    ''' <summary>
    ''' Same pipeline, ending in FnDeleteFrmDB. The reply is still loaded back into dsFlds, so the
    ''' page shows whatever the server returns after the delete.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            Dim AlRetValues As String()
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' The delete request carries the full dataset, not just the key columns.
            AlRetValues = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(AlRetValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = AlRetValues(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Assign Primary Key Value Field Object to Session"
    ''' <summary>
    ''' Stores one delimited string in session under the screen id plus "CALLED". It holds the
    ''' screen id, the letter "E", the parent toolbar value from session, and the branch, product
    ''' and account text boxes. No value is returned, so the result lives only in session.
    ''' </summary>
    Public Function ProcAsgnKeyFldValToSes()
        Try
            Dim strScreenId As String = ""
            ' The screen id comes from the page's hidden query-string field, so two screens write
            ' to separate session keys.
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Plain assignment starts the entry fresh, and later lines append to it. Running the
            ' method again overwrites the previous entry rather than extending it.
            Session(strScreenId & "CALLED") = strScreenId & StrSeperator
            Session(strScreenId & "CALLED") += "E" & StrSeperator
            ' Reads Session(screenId & "PrntTlBarAXN"). That value must have been stored earlier
            ' under the same screen id.
            Session(strScreenId & "CALLED") += Session(strScreenId & "PrntTlBarAXN") + StrSeperator
            Session(strScreenId & "CALLED") += TXTBrID.Text & StrSeperator
            Session(strScreenId & "CALLED") += TXTPrdID.Text & StrSeperator
            ' No separator follows the last field. For example, with separator "~", screen "S1",
            ' toolbar value "A" and boxes 001, 10 and 555, the result is "S1~E~A~001~10~555".
            Session(strScreenId & "CALLED") += TXTAcctID.Text

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "U36 I6"
    ''' <summary>
    ''' Builds a new DataSet named "DETAIL" with four tables. Every column is a string, and each
    ''' table holds exactly one row, which is the row the rest of the page reads and writes.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim dr As DataRow
            ' Assigning a new DataSet throws away everything in dsFlds, including values loaded by
            ' an earlier round trip.
            dsFlds = New System.Data.DataSet
            dsFlds.DataSetName = "DETAIL"
            Dim tblColumns As DataColumnCollection

            dsFlds.Tables.Add("LON_tInstEnt")
            dr = dsFlds.Tables("LON_tInstEnt").NewRow
            ' The row is added before the columns exist. DataTable allows this, and every column
            ' added afterwards starts as DBNull in that row.
            dsFlds.Tables("LON_tInstEnt").Rows.Add(dr)

            ' Key fields for the account, plus foreign-key and menu/branch context columns. Adding
            ' a name that already exists in the table would throw DuplicateNameException.
            tblColumns = dsFlds.Tables("LON_tInstEnt").Columns
            With tblColumns
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("BrID_FK", Type.GetType("System.String"))
                .Add("PrdID_FK", Type.GetType("System.String"))
                .Add("CusID_FK", Type.GetType("System.String"))
                .Add("DCusID", Type.GetType("System.String"))
                .Add("AcctLevelAdd", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("MnuId", Type.GetType("System.String"))
            End With

            ' TBLCONTROL has one column per data-entry field. Because this table carries the whole
            ' form, every field must have a column here to take part in the XML round trip.
            dsFlds.Tables.Add("TBLCONTROL")
            dr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)

            tblColumns = dsFlds.Tables("TBLCONTROL").Columns
            With tblColumns

                ' All amounts and dates are stored as text. Any formatting or parsing is left to
                ' the code that fills or reads these columns.
                .Add("ttsfplintamt", Type.GetType("System.String"))
                .Add("ttsfVALOFPROPERTY", Type.GetType("System.String"))
                .Add("CBOFMULFINANCE", Type.GetType("System.String"))
                .Add("CBOFRAUD", Type.GetType("System.String"))
                .Add("PRELIMIN", Type.GetType("System.String"))
                .Add("Final", Type.GetType("System.String"))
                .Add("FDP", Type.GetType("System.String"))
                .Add("DN1", Type.GetType("System.String"))
                .Add("DN2", Type.GetType("System.String"))
                .Add("DN3", Type.GetType("System.String"))
                .Add("DN4", Type.GetType("System.String"))
                .Add("TTVAL", Type.GetType("System.String"))
                .Add("Nature", Type.GetType("System.String"))
                .Add("Forced", Type.GetType("System.String"))
                .Add("EXEC", Type.GetType("System.String"))
                .Add("TTDSYM", Type.GetType("System.String"))
                .Add("TTDCJM", Type.GetType("System.String"))
                .Add("TTDPublic", Type.GetType("System.String"))
                .Add("TTDSN1", Type.GetType("System.String"))
                .Add("TTDRP1", Type.GetType("System.String"))
                .Add("TTNO1", Type.GetType("System.String"))
                .Add("TTName1", Type.GetType("System.String"))
                .Add("TTBID1", Type.GetType("System.String"))
                .Add("TTDCERT1", Type.GetType("System.String"))
                .Add("TTDPublic2", Type.GetType("System.String"))
                .Add("TTDRP2", Type.GetType("System.String"))
                .Add("TTNO2", Type.GetType("System.String"))
                .Add("TTName2", Type.GetType("System.String"))
                .Add("TTBID2", Type.GetType("System.String"))
                .Add("TTDCERT2", Type.GetType("System.String"))
                .Add("TTDPublic3", Type.GetType("System.String"))
                .Add("TTDRP3", Type.GetType("System.String"))
                .Add("TTNO3", Type.GetType("System.String"))
                .Add("TTName3", Type.GetType("System.String"))
                .Add("TTBID3", Type.GetType("System.String"))
                .Add("TTDCERT3", Type.GetType("System.String"))
                .Add("TTDEM1", Type.GetType("System.String"))
                .Add("TTDEM2", Type.GetType("System.String"))
                .Add("TTDEM3", Type.GetType("System.String"))
                .Add("TTDEM4", Type.GetType("System.String"))
                .Add("TTMeasure", Type.GetType("System.String"))
                .Add("TTBorder", Type.GetType("System.String"))
                .Add("TTEAST", Type.GetType("System.String"))
                .Add("TTWEST", Type.GetType("System.String"))
                .Add("TTNORTH", Type.GetType("System.String"))
                .Add("TTSouth", Type.GetType("System.String"))
                .Add("Mulremark1", Type.GetType("System.String"))
                .Add("Mulremark2", Type.GetType("System.String"))
                .Add("Mulremark", Type.GetType("System.String"))
                .Add("Mulremark3", Type.GetType("System.String"))
                .Add("TXTADD", Type.GetType("System.String"))
                .Add("cbopossesion", Type.GetType("System.String"))
                .Add("TTpublicationdt", Type.GetType("System.String"))
                .Add("TTDdateofsuit", Type.GetType("System.String"))
                .Add("TXTPlaintAmt", Type.GetType("System.String"))
                .Add("TXTNtrSuit", Type.GetType("System.String"))
                .Add("TXTSuitno", Type.GetType("System.String"))
                .Add("TXTpnladvcate", Type.GetType("System.String"))
                .Add("TXTApealno", Type.GetType("System.String"))
                .Add("TXTLitigtion", Type.GetType("System.String"))
                .Add("TXTcaseno", Type.GetType("System.String"))
                .Add("TXTNamecourt", Type.GetType("System.String"))
                .Add("TXTOutcmcase", Type.GetType("System.String"))
                .Add("TXTvalrname", Type.GetType("System.String"))
                .Add("TTDjdgmntord", Type.GetType("System.String"))
                .Add("TTDDtpostkn", Type.GetType("System.String"))
                .Add("TTDDtPhyDtpostkn", Type.GetType("System.String"))
                .Add("TTDjdgmntep", Type.GetType("System.String"))
                .Add("TXTappeal", Type.GetType("System.String"))
                .Add("TXTfdpCaseno", Type.GetType("System.String"))
                .Add("TXTepfail", Type.GetType("System.String"))
                .Add("TXTLinked1", Type.GetType("System.String"))
                .Add("TXTLinked2", Type.GetType("System.String"))
                .Add("TXTLinked3", Type.GetType("System.String"))
                .Add("TXTSlNo", Type.GetType("System.String"))
                .Add("TXTBranchID", Type.GetType("System.String"))
                .Add("TXTBranchName", Type.GetType("System.String"))
                .Add("TXTLoanNo", Type.GetType("System.String"))
                .Add("TXTProductID", Type.GetType("System.String"))
                .Add("TXTProductName", Type.GetType("System.String"))
                .Add("TXTAccountID", Type.GetType("System.String"))
                .Add("TTDAOFSANCTION", Type.GetType("System.String"))
                .Add("TXTBorrowerName", Type.GetType("System.String"))
                .Add("TXTOSAmt", Type.GetType("System.String"))
                .Add("TXTOSAmt1", Type.GetType("System.String"))
                .Add("TXTOSAmt2", Type.GetType("System.String"))
                .Add("TXTOSAmt3", Type.GetType("System.String"))
                .Add("TTDAOFNPA", Type.GetType("System.String"))
                .Add("cboProperty", Type.GetType("System.String"))
                .Add("cboPerfection", Type.GetType("System.String"))
                .Add("cboTPA", Type.GetType("System.String"))
                .Add("TXTNature", Type.GetType("System.String"))
                .Add("TXTChequeECSamt", Type.GetType("System.String"))
                .Add("TXTNIAct", Type.GetType("System.String"))
                .Add("TXTOccupied", Type.GetType("System.String"))
                .Add("TTDAOFNOTICEISSEDT", Type.GetType("System.String"))
                .Add("TTDAOFACKNOWLEDGENOTICEISSEDT", Type.GetType("System.String"))
                .Add("TTDAOFPUBDMDNOTICEDT", Type.GetType("System.String"))
                .Add("TXTDemandedAmount", Type.GetType("System.String"))
                .Add("TXTThroughSale", Type.GetType("System.String"))
                .Add("TXTNotThroughSale", Type.GetType("System.String"))
                .Add("TTDAOFPOSSIONDT", Type.GetType("System.String"))
                .Add("TTDPhysicalPossession", Type.GetType("System.String"))
                .Add("TTPublicationofPossession", Type.GetType("System.String"))
                .Add("TTDAOFEA", Type.GetType("System.String"))
                .Add("TXTNmEnfragncy", Type.GetType("System.String"))
                .Add("TTDAOFAPPCMMDM", Type.GetType("System.String"))
                .Add("TTDAOFRECPITDMCMM", Type.GetType("System.String"))
                .Add("cboLglAction", Type.GetType("System.String"))
                .Add("TXTCourtName", Type.GetType("System.String"))
                .Add("TXTCaseNum", Type.GetType("System.String"))
                .Add("TTDNXTHRDT", Type.GetType("System.String"))
                .Add("TXTPurposeHearing", Type.GetType("System.String"))
                .Add("TTDOFORDER", Type.GetType("System.String"))
                .Add("TXTGistOrder", Type.GetType("System.String"))
                .Add("TXTStayOrder", Type.GetType("System.String"))
                .Add("TTDAOFSALEDT", Type.GetType("System.String"))
                .Add("TTDSN2", Type.GetType("System.String"))
                .Add("TTDSN3", Type.GetType("System.String"))
                .Add("TTDSN4", Type.GetType("System.String"))
                .Add("TTRES1", Type.GetType("System.String"))
                .Add("TTRES2", Type.GetType("System.String"))
                .Add("TTRES3", Type.GetType("System.String"))
                .Add("TTRES4", Type.GetType("System.String"))
                .Add("TTDDA1", Type.GetType("System.String"))
                .Add("TTDDA2", Type.GetType("System.String"))
                .Add("TTDDA3", Type.GetType("System.String"))
                .Add("TTDDA4", Type.GetType("System.String"))
                .Add("TTNOAuctions", Type.GetType("System.String"))
                .Add("cboAuction", Type.GetType("System.String"))
                .Add("TXTNoBidders", Type.GetType("System.String"))
                .Add("TTDAOFSUCCSSACT", Type.GetType("System.String"))
                .Add("TTAmtProperty", Type.GetType("System.String"))
                .Add("TXTHighBidders", Type.GetType("System.String"))
                .Add("TTDAOFSALECERTIFICATE", Type.GetType("System.String"))
                .Add("TTReasonsForAucation", Type.GetType("System.String"))
                .Add("TTDetailsofStay", Type.GetType("System.String"))
                .Add("TTPresentStatus", Type.GetType("System.String"))
                .Add("cboBalanceOut", Type.GetType("System.String"))
                .Add("TTDAOFSUIT", Type.GetType("System.String"))
                .Add("TXTPlaintAmount", Type.GetType("System.String"))
                .Add("TTDOFHEARING", Type.GetType("System.String"))
                .Add("TXTHearingPur", Type.GetType("System.String"))
                .Add("cboDecreed", Type.GetType("System.String"))
                .Add("cboEPfiled", Type.GetType("System.String"))
                .Add("TXTDetailofAC", Type.GetType("System.String"))
                .Add("TXTNotSARFAESI", Type.GetType("System.String"))
                .Add("TXTSARFAESI", Type.GetType("System.String"))
                .Add("TXTProposedRecovery", Type.GetType("System.String"))
                .Add("TTDExpDateofRecovery", Type.GetType("System.String"))
                ' AddressHdn and AddressRdOnly are the last two columns. They sit in the same
                ' single row as the other fields, so a change to one does not affect the others.
                .Add("AddressHdn", Type.GetType("System.String"))
                .Add("AddressRdOnly", Type.GetType("System.String"))

            End With

            ' TBLCONTROLDEF holds page-level settings, such as a URL and whole-page flags, rather
            ' than field values.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)

            tblColumns = dsFlds.Tables("TBLCONTROLDEF").Columns
            With tblColumns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With


            ' TBLOMTASK has one row with a control id and flag columns: enable, visible,
            ' read-only, row hide, clear and focus. Because there is only one row, a single
            ' control entry fits at a time.
            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)

            tblColumns = dsFlds.Tables("TBLOMTASK").Columns
            With tblColumns
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch
            ' Rethrows with the original stack. If it fails partway through, dsFlds is left
            ' holding the new, incomplete dataset.
            Throw
        End Try
    End Function
#End Region
End Class
