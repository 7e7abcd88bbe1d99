' Moves page state between the dsFlds DataSet and the page's web controls, and resets those
' controls. FnRetriveFromDs reads row 0 of a series of tables (LON_tInstEnt, TBLCONTROL,
' CUS_tCusMst, SAM_tLienRefDet, DEP_tDepAcctMst, LON_tAcctCharges, TBLCONTROLDEF and others) into
' text boxes, labels, hidden fields, list selections and the GRDLODGrid grid. Before reading each
' table, it adds a blank row to that table if the table is empty. FnClearCtls blanks most of the
' same controls, while FnClearKeyCtls clears only the account ID pair, so a caller can reset
' detail fields and key fields separately. Each method rethrows any exception to its caller
' unchanged.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports TDal
Imports TDALConfig
Imports Cls_BLLoans
Imports CurrenciesRow

Imports Cls_CommCalcLon
Imports TDTranContract
Imports Cls_OMCommon
Imports Cls_BLCommon
Imports Cls_Tran_Service
Imports TEnumDefs

Imports System.Web.Services
Imports System.Web.Script.Services
Imports TTUtils
Imports ClosedXML.Excel
#End Region

#Region "Functions"
#Region "CreateDataSet"
Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page

#Region "FnRetriveFromDs"
    ''' <summary>
    ''' Fills the page from dsFlds, which must already hold every table named below with the columns
    ''' read from it; a missing table leaves Tables(...) as Nothing, and a missing column makes Item
    ''' throw. For each table it makes sure a row 0 exists, then copies that row's columns into
    ''' controls through FnChkDBNull, passing a type tag of "String", "Double" or "Int32". Because
    ''' blank rows are added to empty tables, dsFlds keeps those extra rows after this call returns.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim DRLON_tInstEnt As DataRow
            ' When LON_tInstEnt is empty, a new row is appended so that Rows(0) below exists. Its
            ' columns hold whatever NewRow gives (DBNull unless the column has a default), and
            ' that is what FnChkDBNull then receives. The same pattern repeats for every table
            ' that follows.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                DRLON_tInstEnt = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(DRLON_tInstEnt)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DLBLPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
                LBLPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                TXTAlterAcctID.Text = FnChkDBNull(.Item("AlterAcctID"), "String")
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
                HDNBrID_FK.Value = FnChkDBNull(.Item("BrID_FK"), "String")
                HDNPrdID_FK.Value = FnChkDBNull(.Item("PrdID_FK"), "String")
                HDNCusID_FK.Value = FnChkDBNull(.Item("CusID_FK"), "String")
                HDNTitle.Value = FnChkDBNull(.Item("Title"), "String")
                HDNInitial.Value = FnChkDBNull(.Item("Initial"), "String")
                HDNMemFName.Value = FnChkDBNull(.Item("MemFName"), "String")
                HDNMemMName.Value = FnChkDBNull(.Item("MemMName"), "String")
                HDNAppliedAmt.Value = FnChkDBNull(.Item("AppliedAmt"), "String")
                HDNValueDt.Value = FnChkDBNull(.Item("ValueDt"), "String")
                HDNProcessingDt.Value = FnChkDBNull(.Item("ProcessingDt"), "String")

                DLBLCusBrID.Text = FnChkDBNull(.Item("DCusBrID"), "String")
                LBLCusBrID.Text = FnChkDBNull(.Item("CusBrID"), "String")
                LBLCusID.Text = FnChkDBNull(.Item("CusID"), "String")
                LBLMemLName.Text = FnChkDBNull(.Item("MemLName"), "String")


                FnSetBlnValue(CHKAcctLevelAdd, FnChkDBNull(.Item("AcctLevelAdd"), "String"))
                TXTPurpofLn.Text = FnChkDBNull(.Item("PurpofLn"), "String")
                DTXTSectorCode.Text = FnChkDBNull(.Item("DSectorCode"), "String")
                TXTSectorCode.Text = FnChkDBNull(.Item("SectorCode"), "String")
                LBLTotEligibleAmt.Text = FnChkDBNull(.Item("TotEligibleAmt"), "String")
                ' Amount and rate fields use the "Double" tag while neighbouring fields use
                ' "String", so whatever FnChkDBNull returns for each tag is what ends up in the
                ' Text property.
                TTCSanctionAmt.Text = FnChkDBNull(.Item("SanctionAmt"), "Double")
                TTCLnAmt.Text = FnChkDBNull(.Item("LnAmt"), "Double")
                TTDSanctionDt.Text = FnChkDBNull(.Item("SanctionDt"), "String")
                TTDOpeningDt.Text = FnChkDBNull(.Item("OpeningDt"), "String")
                LBLExpiryDt.Text = FnChkDBNull(.Item("ExpiryDt"), "String")
                ' ClearSelection comes first because a single-selection list such as a
                ' DropDownList fails at render when two items are Selected. The stored CyID must
                ' match an item already bound into CBOCyID; otherwise FindByValue returns Nothing
                ' and setting Selected throws NullReferenceException, which the Catch passes on.
                ' The same holds for CBOSplRateID and CBOIntVariance, so these lists must be
                ' populated before this method runs.
                CBOCyID.ClearSelection()
                CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String")).Selected = True
                CBOSplRateID.ClearSelection()
                CBOSplRateID.Items.FindByValue(FnChkDBNull(.Item("SplRateID"), "String")).Selected = True
                CBOIntVariance.ClearSelection()
                CBOIntVariance.Items.FindByValue(FnChkDBNull(.Item("IntVariance"), "String")).Selected = True
                TTNIntVarRate.Text = FnChkDBNull(.Item("IntVarRate"), "Double")
                ' Remarks goes through objEncoder.Decode before it is shown, and CStr hands the
                ' decoder a String; FnClearCtls sends its empty value through the same call.
                MULRemarks.Text = objEncoder.Decode(CStr(FnChkDBNull(.Item("Remarks"), "String")))
            End With

            Dim DRTBLCONTROL As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                DRTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(DRTBLCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                LBLDefaulterList.Text = FnChkDBNull(.Item("DefaulterList"), "String")
                HDNAddressHdn.Value = FnChkDBNull(.Item("AddressHdn"), "String")
                HDNAcctCharge.Value = FnChkDBNull(.Item("AcctCharge"), "String")
                HDNIntParam.Value = FnChkDBNull(.Item("IntParam"), "String")
                HDNBusnsDate.Value = FnChkDBNull(.Item("BusnsDate"), "String")
                HDNROI.Value = FnChkDBNull(.Item("ROI"), "String")
                HDNIntVarTmp.Value = FnChkDBNull(.Item("IntVarTmp"), "String")
                HDNIntVarTemp.Value = FnChkDBNull(.Item("IntVarTemp"), "String")
                HDNAddressRdOnly.Value = FnChkDBNull(.Item("AddressRdOnly"), "String")
                HDNMnuID.Value = FnChkDBNull(.Item("MnuID"), "String")
                HDNScrMVal.Value = FnChkDBNull(.Item("ScrMVal"), "String")
                HDNTmpGrid.Value = FnChkDBNull(.Item("TmpGrid"), "String")

                ' The grid's state travels as four TBLCONTROL columns: grid XML, totals XML,
                ' deleted rows and record count. Only the count is read with the "Int32" tag.
                GRDLODGrid.GetGridXml = FnChkDBNull(.Item("LODGrid_GrdXml"), "String")
                GRDLODGrid.GetTotXml = FnChkDBNull(.Item("LODGrid_TotXml"), "String")
                GRDLODGrid.GetDelRows = FnChkDBNull(.Item("LODGrid_DelRows"), "String")
                GRDLODGrid.GetRecCnt = FnChkDBNull(.Item("LODGrid_GridRecCnt"), "Int32")

                LBLDepInterestRate.Text = FnChkDBNull(.Item("DepInterestRate"), "String")
                HDNAcctPBChk.Value = FnChkDBNull(.Item("AcctPBChk"), "String")
            End With

            Dim DRCUS_tCusMst As DataRow
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                DRCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(DRCUS_tCusMst)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                HDNMemFatHusFName.Value = FnChkDBNull(.Item("MemFatHusFName"), "String")
                HDNMemFatHusMName.Value = FnChkDBNull(.Item("MemFatHusMName"), "String")

                LBLMemId.Text = FnChkDBNull(.Item("MemId"), "String")
                LBLSurType.Text = FnChkDBNull(.Item("SurType"), "String")
                LBLMemFatHusLName.Text = FnChkDBNull(.Item("MemFatHusLName"), "String")
                LBLDOB.Text = FnChkDBNull(.Item("DOB"), "String")
                FnSetBlnValue(CHKWhetherRepatriate, FnChkDBNull(.Item("WhetherRepatriate"), "String"))
            End With

            Dim DRSAM_tLienRefDet As DataRow
            If dsFlds.Tables("SAM_tLienRefDet").Rows.Count <= 0 Then
                DRSAM_tLienRefDet = dsFlds.Tables("SAM_tLienRefDet").NewRow()
                dsFlds.Tables("SAM_tLienRefDet").Rows.Add(DRSAM_tLienRefDet)
            End If
            With dsFlds.Tables("SAM_tLienRefDet").Rows(0)
                HDNBr_FKID.Value = FnChkDBNull(.Item("Br_FKID"), "String")
                HDNPrd_FKID.Value = FnChkDBNull(.Item("Prd_FKID"), "String")
                DTXTBrID_SAM_tLienRefDet.Text = FnChkDBNull(.Item("DBrID_SAM_tLienRefDet"), "String")
                TXTBrID_SAM_tLienRefDet.Text = FnChkDBNull(.Item("BrID_SAM_tLienRefDet"), "String")
                DTXTPrdID_SAM_tLienRefDet.Text = FnChkDBNull(.Item("DPrdID_SAM_tLienRefDet"), "String")
                TXTPrdID_SAM_tLienRefDet.Text = FnChkDBNull(.Item("PrdID_SAM_tLienRefDet"), "String")
                DTXTAcctID_SAM_tLienRefDet.Text = FnChkDBNull(.Item("DAcctID_SAM_tLienRefDet"), "String")
                TXTAcctID_SAM_tLienRefDet.Text = FnChkDBNull(.Item("AcctID_SAM_tLienRefDet"), "String")

                LBLDepAccruInt.Text = FnChkDBNull(.Item("DepAccruInt"), "String")
                LBLEligibleAmt.Text = FnChkDBNull(.Item("EligibleAmt"), "String")
            End With

            Dim DRDEP_tDepAcctMst As DataRow
            If dsFlds.Tables("DEP_tDepAcctMst").Rows.Count <= 0 Then
                DRDEP_tDepAcctMst = dsFlds.Tables("DEP_tDepAcctMst").NewRow()
                dsFlds.Tables("DEP_tDepAcctMst").Rows.Add(DRDEP_tDepAcctMst)
            End If
            With dsFlds.Tables("DEP_tDepAcctMst").Rows(0)
                LBLApplntLName.Text = FnChkDBNull(.Item("ApplntLName"), "String")
                LBLDepAmt.Text = FnChkDBNull(.Item("DepAmt"), "String")
                LBLDepDt.Text = FnChkDBNull(.Item("DepDt"), "String")
                LBLMatDt.Text = FnChkDBNull(.Item("MatDt"), "String")
                HDNAccType.Value = FnChkDBNull(.Item("AccType"), "String")
            End With

            Dim DRSAM_tAddDetl As DataRow
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                DRSAM_tAddDetl = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(DRSAM_tAddDetl)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
            End With

            Dim DRLON_tAcctCharges As DataRow
            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                DRLON_tAcctCharges = dsFlds.Tables("LON_tAcctCharges").NewRow()
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(DRLON_tAcctCharges)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                ' HDNAcctCharge was set from TBLCONTROL's AcctCharge earlier in this method, so
                ' FnSetToChkLst receives that value alongside ChargeId. Moving this block above
                ' the TBLCONTROL block would hand it whatever the hidden field held before.
                FnSetToChkLst(CKLChargeId, FnChkDBNull(.Item("ChargeId"), "String"), HDNAcctCharge)
            End With
            Dim DRTBLCONTROLDEF As DataRow
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                DRTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DRTBLCONTROLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            Dim DRTBLOMTASK As DataRow
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                DRTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(DRTBLOMTASK)
            End If
            ' TBLOMTASK is given a row but no column is read from it here; the whole dsFlds goes
            ' to FnGetOMTaskGroup instead, which therefore always receives at least one TBLOMTASK
            ' row.
            FnGetOMTaskGroup(dsFlds)
        Catch
            ' Throw with no argument rethrows the caught exception with its original stack trace,
            ' so callers see where the failure happened.
            Throw
        End Try
    End Function
#End Region

#Region "FnClearParentFrmCtls"
    Public Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnClearCtls"
    ''' <summary>
    ''' Blanks the detail controls that FnRetriveFromDs loads and leaves the account ID pair to
    ''' FnClearKeyCtls. It does not reset the branch and product fields (DTXTBrID, TXTBrID,
    ''' DLBLPrdID, LBLPrdID, DTXTBrID_SAM_tLienRefDet, TXTBrID_SAM_tLienRefDet), the customer branch
    ''' labels, HDNOprBrID, HDNBusnsDate or the four status spans, so those keep their values across
    ''' a clear.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            TXTAlterAcctID.Text = ""
            LBLDefaulterList.Text = ""
            HDNBrID_FK.Value = ""
            HDNPrdID_FK.Value = ""
            HDNCusID_FK.Value = ""
            HDNAddressHdn.Value = ""
            HDNAcctCharge.Value = ""
            HDNIntParam.Value = ""
            HDNROI.Value = ""
            HDNIntVarTmp.Value = ""
            HDNIntVarTemp.Value = ""
            HDNAddressRdOnly.Value = ""
            HDNTitle.Value = ""
            HDNInitial.Value = ""
            HDNMemFName.Value = ""
            HDNMemMName.Value = ""
            HDNMemFatHusFName.Value = ""
            HDNMemFatHusMName.Value = ""
            HDNAppliedAmt.Value = ""
            HDNBr_FKID.Value = ""
            HDNPrd_FKID.Value = ""
            HDNMnuID.Value = ""
            HDNScrMVal.Value = ""
            HDNTmpGrid.Value = ""
            ' ClearGrid resets GRDLODGrid and is the counterpart of the four Get* properties that
            ' the load path sets from TBLCONTROL.
            GRDLODGrid.ClearGrid()
            DTXTPrdID_SAM_tLienRefDet.Text = ""
            TXTPrdID_SAM_tLienRefDet.Text = ""
            DTXTAcctID_SAM_tLienRefDet.Text = ""
            TXTAcctID_SAM_tLienRefDet.Text = ""
            LBLApplntLName.Text = ""
            LBLDepAmt.Text = ""
            LBLDepDt.Text = ""
            LBLDepInterestRate.Text = ""
            LBLDepAccruInt.Text = ""
            LBLMatDt.Text = ""
            LBLEligibleAmt.Text = ""
            HDNAccType.Value = ""
            HDNAcctPBChk.Value = ""
            LBLCusID.Text = ""
            LBLMemId.Text = ""
            LBLMemLName.Text = ""
            LBLSurType.Text = ""
            LBLMemFatHusLName.Text = ""
            LBLDOB.Text = ""
            ' Check boxes are cleared by passing False to FnSetBlnValue, whereas the load path
            ' passes the column value as a string.
            FnSetBlnValue(CHKWhetherRepatriate, False)
            FnSetBlnValue(CHKAcctLevelAdd, False)
            TXTPurpofLn.Text = ""
            DTXTSectorCode.Text = ""
            TXTSectorCode.Text = ""
            LBLTotEligibleAmt.Text = ""
            TTCSanctionAmt.Text = ""
            TTCLnAmt.Text = ""
            TTDSanctionDt.Text = ""
            TTDOpeningDt.Text = ""
            HDNValueDt.Value = ""
            HDNProcessingDt.Value = ""
            LBLExpiryDt.Text = ""
            ' Clearing selections leaves the list items in place, so a later FnRetriveFromDs can
            ' still find its values with FindByValue.
            CBOCyID.ClearSelection()
            CBOSplRateID.ClearSelection()
            CKLChargeId.ClearSelection()
            CBOIntVariance.ClearSelection()
            TTNIntVarRate.Text = ""
            MULRemarks.Text = objEncoder.Decode("")

            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnClearParentFrmKeyCtls"
    Public Function FnClearParentFrmKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnClearKeyCtls"
    ''' <summary>
    ''' Clears only the two account ID boxes, which FnClearCtls leaves alone, so a caller can keep
    ''' or drop the account key independently of the other fields.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnFocusToFirstCtl"
    ''' <summary>
    ''' Whichever way IsChildPage goes, focus is requested for TXTAlterAcctID only when that box is
    ''' enabled. If the box is disabled, this method focuses no control.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If TXTAlterAcctID.Enabled Then
                    SetFocus("TXTAlterAcctID")
                End If
            Else
                If TXTAlterAcctID.Enabled Then
                    SetFocus("TXTAlterAcctID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnEnableParentFrmCtls"
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
#End Region

#End Region
End Class
#End Region
