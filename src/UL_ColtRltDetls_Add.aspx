<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_ColtRltDetls_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<%@ Register TagPrefix="gr" Namespace="WELNONOFRW" Assembly="WELNONO" %>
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
        <tr><td><asp:Label ID="LMULInsurDesc" runat="server" /></td><td><asp:TextBox ID="MULInsurDesc" runat="server" TextMode="MultiLine" /></td></tr>
        <tr><td><asp:Label ID="LMULLegalOpinion" runat="server" /></td><td><asp:TextBox ID="MULLegalOpinion" runat="server" TextMode="MultiLine" /></td></tr>
        <tr><td><asp:Label ID="LTTCArticleValue" runat="server" /></td><td><tt:TTtext ID="TTCArticleValue" runat="server" /> <asp:Label ID="VTTCArticleValue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCFaceValue" runat="server" /></td><td><tt:TTtext ID="TTCFaceValue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCIncome" runat="server" /></td><td><tt:TTtext ID="TTCIncome" runat="server" /> <asp:Label ID="VTTCIncome" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCInsurAmt" runat="server" /></td><td><tt:TTtext ID="TTCInsurAmt" runat="server" /> <asp:Label ID="VTTCInsurAmt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCInsurPremAmt" runat="server" /></td><td><tt:TTtext ID="TTCInsurPremAmt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCMargin" runat="server" /></td><td><tt:TTtext ID="TTCMargin" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCPledgeToBank" runat="server" /></td><td><tt:TTtext ID="TTCPledgeToBank" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCPledgeToOthIns" runat="server" /></td><td><tt:TTtext ID="TTCPledgeToOthIns" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCSalesTrnOver" runat="server" /></td><td><tt:TTtext ID="TTCSalesTrnOver" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCSecWorth" runat="server" /></td><td><tt:TTtext ID="TTCSecWorth" runat="server" /> <asp:Label ID="VTTCSecWorth" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCSurrenderValue" runat="server" /></td><td><tt:TTtext ID="TTCSurrenderValue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCTotValue" runat="server" /></td><td><tt:TTtext ID="TTCTotValue" runat="server" /> <asp:Label ID="VTTCTotValue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCValue_per_Unit" runat="server" /></td><td><tt:TTtext ID="TTCValue_per_Unit" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCValueOfStock" runat="server" /></td><td><tt:TTtext ID="TTCValueOfStock" runat="server" /> <asp:Label ID="VTTCValueOfStock" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDAssNotedDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDAssNotedDate" runat="server" /> <asp:Label ID="VTTDAssNotedDate_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDCollDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDCollDate" runat="server" /> <asp:Label ID="VTTDCollDate_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDDate_Of_Purchase_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDate_Of_Purchase" runat="server" /> <asp:Label ID="VTTDDate_Of_Purchase_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDDueDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDueDate" runat="server" /> <asp:Label ID="VTTDDueDate_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDInsurFrm_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDInsurFrm" runat="server" /> <asp:Label ID="VTTDInsurFrm_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDInsurTo_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDInsurTo" runat="server" /> <asp:Label ID="VTTDInsurTo_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDManufactureDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDManufactureDate" runat="server" /> <asp:Label ID="VTTDManufactureDate_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDPurchaseDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDPurchaseDate" runat="server" /> <asp:Label ID="VTTDPurchaseDate_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDPurchaseDate_LON_tConsArtDetl_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDPurchaseDate_LON_tConsArtDetl" runat="server" /> <asp:Label ID="VTTDPurchaseDate_LON_tConsArtDetl_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDValuationDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDValuationDate" runat="server" /> <asp:Label ID="VTTDValuationDate_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDValueDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDValueDate" runat="server" /> <asp:Label ID="VTTDValueDate_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCBOIncomePeriod" runat="server" /></td><td><asp:DropDownList ID="CBOIncomePeriod" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCBONew_or_Old" runat="server" /></td><td><asp:DropDownList ID="CBONew_or_Old" runat="server" AutoPostBack="true" /></td></tr>
        <tr><td><asp:Label ID="LCBOSalesPeriod" runat="server" /></td><td><asp:DropDownList ID="CBOSalesPeriod" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCBOSecOwnedBy" runat="server" /></td><td><asp:DropDownList ID="CBOSecOwnedBy" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCBOStatus" runat="server" /></td><td><asp:DropDownList ID="CBOStatus" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCBOType" runat="server" /></td><td><asp:DropDownList ID="CBOType" runat="server" /> <asp:Label ID="VCBOType" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCBOUnitSqfeet_Meter" runat="server" /></td><td><asp:DropDownList ID="CBOUnitSqfeet_Meter" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCHKCollExt" runat="server" /></td><td><asp:CheckBox ID="CHKCollExt" runat="server" AutoPostBack="true" /></td></tr>
        <tr><td><asp:Label ID="LCHKIncomeEarned" runat="server" /></td><td><asp:CheckBox ID="CHKIncomeEarned" runat="server" AutoPostBack="true" /></td></tr>
        <tr><td><asp:Label ID="LCHKInsurReq" runat="server" /></td><td><asp:CheckBox ID="CHKInsurReq" runat="server" AutoPostBack="true" /></td></tr>
        <tr><td><asp:Label ID="LCHKRtOfDupKey" runat="server" /></td><td><asp:CheckBox ID="CHKRtOfDupKey" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCHKRtOfRCBook" runat="server" /></td><td><asp:CheckBox ID="CHKRtOfRCBook" runat="server" AutoPostBack="true" /></td></tr>
        <tr><td><asp:Label ID="LCHKTradable" runat="server" /></td><td><asp:CheckBox ID="CHKTradable" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCHKUndividedShare" runat="server" /></td><td><asp:CheckBox ID="CHKUndividedShare" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNArea" runat="server" /></td><td><tt:TTtext ID="TTNArea" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNArticleType" runat="server" /></td><td><tt:TTtext ID="TTNArticleType" runat="server" /> <asp:TextBox ID="DTTNArticleType" runat="server" /> <input type="button" id="TTFTTNArticleType" runat="server" value="..." /> <asp:Label ID="VTTNArticleType" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNChassisNo" runat="server" /></td><td><tt:TTtext ID="TTNChassisNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNEngineNo" runat="server" /></td><td><tt:TTtext ID="TTNEngineNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNModelYear" runat="server" /></td><td><tt:TTtext ID="TTNModelYear" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNNo_Of_Units" runat="server" /></td><td><tt:TTtext ID="TTNNo_Of_Units" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNNoOfPrevOwners" runat="server" /></td><td><tt:TTtext ID="TTNNoOfPrevOwners" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNQuantity" runat="server" /></td><td><tt:TTtext ID="TTNQuantity" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNQuantity_LON_tFurnMchDetl" runat="server" /></td><td><tt:TTtext ID="TTNQuantity_LON_tFurnMchDetl" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTArticleDesc" runat="server" /></td><td><tt:TTtext ID="TXTArticleDesc" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTAssetType" runat="server" /></td><td><tt:TTtext ID="TXTAssetType" runat="server" /> <asp:TextBox ID="DTXTAssetType" runat="server" /> <input type="button" id="TTFTXTAssetType" runat="server" value="..." /> <asp:Label ID="VTXTAssetType" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTAuditorName" runat="server" /></td><td><tt:TTtext ID="TXTAuditorName" runat="server" /> <asp:TextBox ID="DTXTAuditorName" runat="server" /> <input type="button" id="TTFTXTAuditorName" runat="server" value="..." /> <asp:Label ID="VTXTAuditorName" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTColDetail" runat="server" /></td><td><tt:TTtext ID="TXTColDetail" runat="server" /> <asp:Label ID="VTXTColDetail" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTColl_ID" runat="server" /></td><td><tt:TTtext ID="TXTColl_ID" runat="server" AutoPostBack="true" /> <input type="button" id="TTFTXTColl_ID" runat="server" value="..." /> <asp:Label ID="VTXTColl_ID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTDocNo" runat="server" /></td><td><tt:TTtext ID="TXTDocNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTHypothecationDetl" runat="server" /></td><td><tt:TTtext ID="TXTHypothecationDetl" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTInsurCoName" runat="server" /></td><td><tt:TTtext ID="TXTInsurCoName" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTInsurNo" runat="server" /></td><td><tt:TTtext ID="TXTInsurNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTItemDesc" runat="server" /></td><td><tt:TTtext ID="TXTItemDesc" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTLocation" runat="server" /></td><td><tt:TTtext ID="TXTLocation" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTMakerName" runat="server" /></td><td><tt:TTtext ID="TXTMakerName" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTManufactureBy" runat="server" /></td><td><tt:TTtext ID="TXTManufactureBy" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTModel" runat="server" /></td><td><tt:TTtext ID="TXTModel" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTModelType" runat="server" /></td><td><tt:TTtext ID="TXTModelType" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTRCBookNo" runat="server" /></td><td><tt:TTtext ID="TXTRCBookNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTRegnNo" runat="server" /></td><td><tt:TTtext ID="TXTRegnNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTSecCode" runat="server" /></td><td><tt:TTtext ID="TXTSecCode" runat="server" AutoPostBack="true" /> <asp:TextBox ID="DTXTSecCode" runat="server" /> <input type="button" id="TTFTXTSecCode" runat="server" value="..." /> <asp:Label ID="VTXTSecCode" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTSecOwnerBrID" runat="server" /></td><td><tt:TTtext ID="TXTSecOwnerBrID" runat="server" /> <asp:TextBox ID="DTXTSecOwnerBrID" runat="server" /> <input type="button" id="TTFTXTSecOwnerBrID" runat="server" value="..." /></td></tr>
        <tr><td><asp:Label ID="LTXTSecOwnerCusID" runat="server" /></td><td><tt:TTtext ID="TXTSecOwnerCusID" runat="server" /> <input type="button" id="TTFTXTSecOwnerCusID" runat="server" value="..." /> <asp:Label ID="VTXTSecOwnerCusID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTVehicleType" runat="server" /></td><td><tt:TTtext ID="TXTVehicleType" runat="server" /> <input type="button" id="TTFTXTVehicleType" runat="server" value="..." /> <asp:Label ID="VTXTVehicleType" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTGN_PROPERTY" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTGN_AUTOMOBILES" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTGN_FORM_SECURITY" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTGN_CONSUMER_ARTICLES" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTGN_STOCK_IN_TRADE" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTGN_FURNITURE_MACHINERY" runat="server" /></td></tr>
        </table></td></tr>
        <tr><td>GRDCollatDoc</td><td><gr:Grid ID="GRDCollatDoc" runat="server" /> <asp:Label ID="VGRDCollatDoc" runat="server" /></td></tr>
        <tr><td>btnAddToGRDCollatDoc</td><td><input type="button" id="btnAddToGRDCollatDoc" runat="server" value="btnAddToGRDCollatDoc" /></td></tr>
        <tr><td colspan="2"><table id="CollatDoc">
        <tr><td><asp:Label ID="LTXTGN_SECURITYDOCUMENTS" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LMULDocDetails" runat="server" /></td><td><asp:TextBox ID="MULDocDetails" runat="server" TextMode="MultiLine" /></td></tr>
        <tr><td><asp:Label ID="LTTDDate_Title_Deeds_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDate_Title_Deeds" runat="server" /> <asp:Label ID="VTTDDate_Title_Deeds_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDDocDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDocDt" runat="server" /> <asp:Label ID="VTTDDocDt_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDDocDueDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDocDueDt" runat="server" /> <asp:Label ID="VTTDDocDueDt_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDEncumFrmDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDEncumFrmDt" runat="server" /> <asp:Label ID="VTTDEncumFrmDt_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDEncumToDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDEncumToDt" runat="server" /> <asp:Label ID="VTTDEncumToDt_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTDoc_In" runat="server" /></td><td><tt:TTtext ID="TXTDoc_In" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTDocLocation" runat="server" /></td><td><tt:TTtext ID="TXTDocLocation" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTDocName" runat="server" /></td><td><tt:TTtext ID="TXTDocName" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTElecFileName" runat="server" /></td><td><tt:TTtext ID="TXTElecFileName" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTElecFilePath" runat="server" /></td><td><tt:TTtext ID="TXTElecFilePath" runat="server" /></td></tr>
        </table></td></tr>
        <tr><td><asp:Label ID="msgvalue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="sbProcess" runat="server" /></td></tr>
    </table>
</div>
<table width="100%"><tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td></tr></table>
<div><input type="hidden" id="HDNAcctID_FK" runat="server" /> <input type="hidden" id="HDNBrID_FK" runat="server" /> <input type="hidden" id="HDNBusnsDate" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tCollatAcctLink" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tCollatAMDetl" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tCollatDocuments" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tCollatProp" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tCollatPSDetl" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tConsArtDetl" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tFurnMchDetl" runat="server" /> <input type="hidden" id="HDNColl_ID_LON_tStkTrdDetl" runat="server" /> <input type="hidden" id="HDNCollType" runat="server" /> <input type="hidden" id="HDNHdnColtDocuments" runat="server" /> <input type="hidden" id="HDNMarginHdn" runat="server" /> <input type="hidden" id="HDNOprBrID" runat="server" /> <input type="hidden" id="HDNPrdID_FK" runat="server" /> <input type="hidden" id="HDNSeqNo" runat="server" /> <input type="hidden" id="HDNCommon" runat="server" /> <input type="hidden" id="HdnDynTlBrChange" runat="server" /> <input type="hidden" id="HdnPageQryStrVal" runat="server" /> <input type="hidden" id="HdnScrType" runat="server" /> <input type="hidden" id="HdnErrMsgvalue" runat="server" /> <input type="hidden" id="ToolTxt" runat="server" /> <input type="hidden" id="PrevToolTxt" runat="server" /> <input type="hidden" id="HdnErrMsgTxt" runat="server" /> <input type="hidden" id="HdnMenuID" runat="server" /> <input type="hidden" id="HdnScreenID" runat="server" /> <input type="hidden" id="Hdnxml" runat="server" /> <input type="hidden" id="hdndt" runat="server" /> <input type="hidden" id="HdnStrTag" runat="server" /> <input type="hidden" id="HDN_HDU_PK_ID" runat="server" /> <input type="hidden" id="hdnGrdRecStatus" runat="server" /></div>
<div style="display:none"><input type="button" id="btnToolHidden" runat="server" value="btnToolHidden" /> <input type="button" id="btnGHUHidden" runat="server" value="btnGHUHidden" /> <input type="button" id="btnHdnErrMsg" runat="server" value="btnHdnErrMsg" /> <input type="button" id="btnHidden" runat="server" value="btnHidden" /></div>
</form>
</body>
</html>
