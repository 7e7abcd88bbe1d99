<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_ColtRltDetls_View" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<%@ Register TagPrefix="gr" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head>
    <title>Collateral Details</title>
    <script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body onload="OnPageLoad()">
<form id="Form1" method="post" runat="server">
<table width="100%">
    <tr><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td><td><asp:Label ID="LBLCmpName" runat="server" /></td></tr>
    <tr><td id="tdMenuPath" runat="server" colspan="3"></td><td><asp:Label ID="LTXTPGCaption" runat="server" /></td></tr>
</table>
<div id="TTToolBar"></div>
<div><input type="button" id="BtnParent" runat="server" value="BtnParent" /> <input type="button" id="BtnClose" runat="server" value="BtnClose" /> <input type="button" id="BtnHome" runat="server" value="BtnHome" /> <input type="button" id="BtnLogout" runat="server" value="BtnLogout" /> <input type="button" id="BtnExit" runat="server" value="BtnExit" /> <input type="button" id="BtnHelp" runat="server" value="BtnHelp" /> <input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="btnGetIt" /> <input type="button" id="btnChildMnu" runat="server" value="btnChildMnu" /></div>
<div><asp:Xml ID="Xml1" runat="server" /> <asp:Xml ID="Xml2" runat="server" /></div>
<div id="divKeyF" runat="server">
    <table>
        <tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><tt:TTtext ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="..." /> <asp:Label ID="VTXTBrID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTPrdID" runat="server" /></td><td><tt:TTtext ID="TXTPrdID" runat="server" /> <asp:TextBox ID="DTXTPrdID" runat="server" /> <input type="button" id="TTFTXTPrdID" runat="server" value="..." /> <asp:Label ID="VTXTPrdID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAcctID" runat="server" /> <asp:TextBox ID="DTXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="..." /> <asp:Label ID="VTXTAcctID" runat="server" /></td></tr>
    </table>
</div>
<div id="divDet" runat="server">
    <table>
        <tr><td>GRDColtDetGrd</td><td><gr:Grid ID="GRDColtDetGrd" runat="server" /> <asp:Label ID="VGRDColtDetGrd" runat="server" /></td></tr>
        <tr><td>btnAddToGRDColtDetGrd</td><td><input type="button" id="btnAddToGRDColtDetGrd" runat="server" value="btnAddToGRDColtDetGrd" /></td></tr>
        <tr><td colspan="2"><table id="ColtDetGrd">
        <tr><td><asp:Label ID="LMULDescr" runat="server" /></td><td><asp:TextBox ID="MULDescr" runat="server" TextMode="MultiLine" /></td></tr>
        <tr><td><asp:Label ID="LVLBSalesPeriod" runat="server" /></td><td><asp:TextBox ID="VLBSalesPeriod" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBNew_or_Old" runat="server" /></td><td><asp:TextBox ID="VLBNew_or_Old" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBInsurCoName" runat="server" /></td><td><asp:TextBox ID="VLBInsurCoName" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBNoOfPrevOwners" runat="server" /></td><td><asp:TextBox ID="VLBNoOfPrevOwners" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBArea" runat="server" /></td><td><asp:TextBox ID="VLBArea" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBNo_Of_Units" runat="server" /></td><td><asp:TextBox ID="VLBNo_Of_Units" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBSecCode" runat="server" /></td><td><asp:TextBox ID="VLBSecCode" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBSecOwnedBy" runat="server" /></td><td><asp:TextBox ID="VLBSecOwnedBy" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBItemDesc" runat="server" /></td><td><asp:TextBox ID="VLBItemDesc" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBDueDate" runat="server" /></td><td><asp:TextBox ID="VLBDueDate" runat="server" /> <asp:Label ID="VVLBDueDate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBQuantity" runat="server" /></td><td><asp:TextBox ID="VLBQuantity" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBLocation" runat="server" /></td><td><asp:TextBox ID="VLBLocation" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBSecOwnerCusID" runat="server" /></td><td><asp:TextBox ID="VLBSecOwnerCusID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBMargin" runat="server" /></td><td><asp:TextBox ID="VLBMargin" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCHKIncomeEarned" runat="server" /></td><td><asp:CheckBox ID="CHKIncomeEarned" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBTotValue" runat="server" /></td><td><asp:TextBox ID="VLBTotValue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCHKTradable" runat="server" /></td><td><asp:CheckBox ID="CHKTradable" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBCollDate" runat="server" /></td><td><asp:TextBox ID="VLBCollDate" runat="server" /> <asp:Label ID="VVLBCollDate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCHKCollExt" runat="server" /></td><td><asp:CheckBox ID="CHKCollExt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCHKRtOfRCBook" runat="server" /></td><td><asp:CheckBox ID="CHKRtOfRCBook" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBPledgeToOthIns" runat="server" /></td><td><asp:TextBox ID="VLBPledgeToOthIns" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBModel" runat="server" /></td><td><asp:TextBox ID="VLBModel" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBFaceValue" runat="server" /></td><td><asp:TextBox ID="VLBFaceValue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBMakerName" runat="server" /></td><td><asp:TextBox ID="VLBMakerName" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBPledgeToBank" runat="server" /></td><td><asp:TextBox ID="VLBPledgeToBank" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBInsurPremAmt" runat="server" /></td><td><asp:TextBox ID="VLBInsurPremAmt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBPurchaseDate_LON_tConsArtDetl" runat="server" /></td><td><asp:TextBox ID="VLBPurchaseDate_LON_tConsArtDetl" runat="server" /> <asp:Label ID="VVLBPurchaseDate_LON_tConsArtDetl" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBInsurNo" runat="server" /></td><td><asp:TextBox ID="VLBInsurNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBHypothecationDetl" runat="server" /></td><td><asp:TextBox ID="VLBHypothecationDetl" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBModelType" runat="server" /></td><td><asp:TextBox ID="VLBModelType" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBArticleType" runat="server" /></td><td><asp:TextBox ID="VLBArticleType" runat="server" /> <asp:TextBox ID="DVLBArticleType" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBValuationDate" runat="server" /></td><td><asp:TextBox ID="VLBValuationDate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBInsurFrm" runat="server" /></td><td><asp:TextBox ID="VLBInsurFrm" runat="server" /> <asp:Label ID="VVLBInsurFrm" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBSecOwnerBrID" runat="server" /></td><td><asp:TextBox ID="VLBSecOwnerBrID" runat="server" /> <asp:TextBox ID="DVLBSecOwnerBrID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBInsurTo" runat="server" /></td><td><asp:TextBox ID="VLBInsurTo" runat="server" /> <asp:Label ID="VVLBInsurTo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBColl_ID" runat="server" /></td><td><asp:TextBox ID="VLBColl_ID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBManufactureBy" runat="server" /></td><td><asp:TextBox ID="VLBManufactureBy" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBArticleDesc" runat="server" /></td><td><asp:TextBox ID="VLBArticleDesc" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBChassisNo" runat="server" /></td><td><asp:TextBox ID="VLBChassisNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBRCBookNo" runat="server" /></td><td><asp:TextBox ID="VLBRCBookNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBIncomePeriod" runat="server" /></td><td><asp:TextBox ID="VLBIncomePeriod" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBManufactureDate" runat="server" /></td><td><asp:TextBox ID="VLBManufactureDate" runat="server" /> <asp:Label ID="VVLBManufactureDate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBDate_Of_Purchase" runat="server" /></td><td><asp:TextBox ID="VLBDate_Of_Purchase" runat="server" /> <asp:Label ID="VVLBDate_Of_Purchase" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBPurchaseDate" runat="server" /></td><td><asp:TextBox ID="VLBPurchaseDate" runat="server" /> <asp:Label ID="VVLBPurchaseDate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBValueDate" runat="server" /></td><td><asp:TextBox ID="VLBValueDate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCHKInsurReq" runat="server" /></td><td><asp:CheckBox ID="CHKInsurReq" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBValue_per_Unit" runat="server" /></td><td><asp:TextBox ID="VLBValue_per_Unit" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBSurrenderValue" runat="server" /></td><td><asp:TextBox ID="VLBSurrenderValue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBType" runat="server" /></td><td><asp:TextBox ID="VLBType" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBEngineNo" runat="server" /></td><td><asp:TextBox ID="VLBEngineNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBInsurDesc" runat="server" /></td><td><asp:TextBox ID="VLBInsurDesc" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBDocNo" runat="server" /></td><td><asp:TextBox ID="VLBDocNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBVehicleType" runat="server" /></td><td><asp:TextBox ID="VLBVehicleType" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBArticleValue" runat="server" /></td><td><asp:TextBox ID="VLBArticleValue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBSalesTrnOver" runat="server" /></td><td><asp:TextBox ID="VLBSalesTrnOver" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBValueOfStock" runat="server" /></td><td><asp:TextBox ID="VLBValueOfStock" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBQuantity_LON_tFurnMchDetl" runat="server" /></td><td><asp:TextBox ID="VLBQuantity_LON_tFurnMchDetl" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBRegnNo" runat="server" /></td><td><asp:TextBox ID="VLBRegnNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBUnitSqfeet_Meter" runat="server" /></td><td><asp:TextBox ID="VLBUnitSqfeet_Meter" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBAssNotedDate" runat="server" /></td><td><asp:TextBox ID="VLBAssNotedDate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBStatus" runat="server" /></td><td><asp:TextBox ID="VLBStatus" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBUndividedShare" runat="server" /></td><td><asp:TextBox ID="VLBUndividedShare" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBSecWorth" runat="server" /></td><td><asp:TextBox ID="VLBSecWorth" runat="server" /> <asp:Label ID="VVLBSecWorth" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LMULLegalOpinion" runat="server" /></td><td><asp:TextBox ID="MULLegalOpinion" runat="server" TextMode="MultiLine" /></td></tr>
        <tr><td><asp:Label ID="LCHKRtOfDupKey" runat="server" /></td><td><asp:CheckBox ID="CHKRtOfDupKey" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBIncome" runat="server" /></td><td><asp:TextBox ID="VLBIncome" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBModelYear" runat="server" /></td><td><asp:TextBox ID="VLBModelYear" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBInsurAmt" runat="server" /></td><td><asp:TextBox ID="VLBInsurAmt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBColDetail" runat="server" /></td><td><asp:TextBox ID="VLBColDetail" runat="server" /> <asp:Label ID="VVLBColDetail" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBAuditorName" runat="server" /></td><td><asp:TextBox ID="VLBAuditorName" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBAssetType" runat="server" /></td><td><asp:TextBox ID="VLBAssetType" runat="server" /> <asp:TextBox ID="DVLBAssetType" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTGN_PROPERTY" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTGN_AUTOMOBILES" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTGN_FORM_SECURITY" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTGN_CONSUMER_ARTICLES" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTGN_STOCK_IN_TRADE" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTGN_FURNITURE_MACHINERY" runat="server" /></td></tr>
        </table></td></tr>
        <tr><td>btnAddToGRDCollatDoc</td><td><input type="button" id="btnAddToGRDCollatDoc" runat="server" value="btnAddToGRDCollatDoc" /></td></tr>
        <tr><td>GRDCollatDoc</td><td><gr:Grid ID="GRDCollatDoc" runat="server" /> <asp:Label ID="VGRDCollatDoc" runat="server" /></td></tr>
        <tr><td colspan="2"><table id="CollatDoc">
        <tr><td><asp:Label ID="LTXTGN_SECURITYDOCUMENTS" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBDate_Title_Deeds" runat="server" /></td><td><asp:TextBox ID="VLBDate_Title_Deeds" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBEncumToDt" runat="server" /></td><td><asp:TextBox ID="VLBEncumToDt" runat="server" /> <asp:Label ID="VVLBEncumToDt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBDocDt" runat="server" /></td><td><asp:TextBox ID="VLBDocDt" runat="server" /> <asp:Label ID="VVLBDocDt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBDoc_In" runat="server" /></td><td><asp:TextBox ID="VLBDoc_In" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBDocDueDt" runat="server" /></td><td><asp:TextBox ID="VLBDocDueDt" runat="server" /> <asp:Label ID="VVLBDocDueDt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBDocLocation" runat="server" /></td><td><asp:TextBox ID="VLBDocLocation" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBDocName" runat="server" /></td><td><asp:TextBox ID="VLBDocName" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LMULDocDetails" runat="server" /></td><td><asp:TextBox ID="MULDocDetails" runat="server" TextMode="MultiLine" /></td></tr>
        <tr><td><asp:Label ID="LVLBElecFileName" runat="server" /></td><td><asp:TextBox ID="VLBElecFileName" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBElecFilePath" runat="server" /></td><td><asp:TextBox ID="VLBElecFilePath" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LVLBEncumFrmDt" runat="server" /></td><td><asp:TextBox ID="VLBEncumFrmDt" runat="server" /> <asp:Label ID="VVLBEncumFrmDt" runat="server" /></td></tr>
        </table></td></tr>
        <tr><td><asp:Label ID="msgvalue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="sbProcess" runat="server" /></td></tr>
        <tr><td><asp:Label ID="VHDNCollType" runat="server" /></td></tr>
    </table>
</div>
<table width="100%"><tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td></tr></table>
<div><input type="hidden" id="HDNColl_ID_LON_tCollatProp" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tCollatAcctLink" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tConsArtDetl" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tStkTrdDetl" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tCollatPSDetl" runat="server" /> <input type="hidden" id="HDNOprBrID" runat="server" /> <input type="hidden" id="HDNAcctID_FK" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tCollatDocuments" runat="server" /> <input type="hidden" id="HDNPrdID_FK" runat="server" /> <input type="hidden" id="HDNSeqNo" runat="server" /> <input type="hidden" id="HDNCommon" runat="server" /> <input type="hidden" id="HdnDynTlBrChange" runat="server" /> <input type="hidden" id="HdnPageQryStrVal" runat="server" /> <input type="hidden" id="HdnScrType" runat="server" /> <input type="hidden" id="HdnErrMsgvalue" runat="server" /> <input type="hidden" id="ToolTxt" runat="server" /> <input type="hidden" id="PrevToolTxt" runat="server" /> <input type="hidden" id="HdnErrMsgTxt" runat="server" /> <input type="hidden" id="HdnMenuID" runat="server" /> <input type="hidden" id="HdnScreenID" runat="server" /> <input type="hidden" id="Hdnxml" runat="server" /> <input type="hidden" id="hdndt" runat="server" /> <input type="hidden" id="HdnStrTag" runat="server" /> <input type="hidden" id="HDN_HDU_PK_ID" runat="server" /> <input type="hidden" id="hdnGrdRecStatus" runat="server" /> <input type="hidden" id="HDNBrID_FK" runat="server" /> <input type="hidden" id="HDNCollType" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tFurnMchDetl" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tCollatAMDetl" runat="server" /> <input type="hidden" id="HDNHdnColtDocuments" runat="server" /> <input type="hidden" id="HDNBusnsDate" runat="server" /></div>
<div style="display:none"><input type="button" id="btnToolHidden" runat="server" value="btnToolHidden" /> <input type="button" id="btnGHUHidden" runat="server" value="btnGHUHidden" /> <input type="button" id="btnHdnErrMsg" runat="server" value="btnHdnErrMsg" /> <input type="button" id="btnHidden" runat="server" value="btnHidden" /></div>
</form>
</body>
</html>
