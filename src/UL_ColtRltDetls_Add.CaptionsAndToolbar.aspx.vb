' Sets the captions of this page's labels and handles three toolbar actions: get draft (G),
' history (H) and get unauthorised (U). ProcAsgnValToCaptn builds each label's text by calling
' FnAsgnCaptn with the XML document, a default English caption, a field key and a resource string.
' That resource string is looked up by menu id plus field key in the current language held in
' strlang. FnGHUToolBarAction reads the action code from ToolTxt and writes an audit entry. If the
' operation tag column holds "V", it saves page state to session and redirects to the add page;
' otherwise it runs the matching action on this page. Both methods depend on the hidden
' query-string field HdnPageQryStrVal for the menu id and the redirect parameters.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTHRFRW.FRW
Imports TTSHRFRW.FRW
Imports DateDiff
Imports Misc

Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Each assignment passes four things to FnAsgnCaptn: the XML document, a literal caption, a
    ''' field key, and the CAPTION resource read under the key menuId &amp; "_" &amp; fieldKey for
    ''' strlang. The label's Text is set to whatever that call returns. For example, with menu id M7
    ''' the branch label reads resource "M7_BrID" for field key "BrID". The order of the assignments
    ''' does not matter, because no label's text depends on another's.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            ' The menu id comes from the MID part of the hidden query-string value, read once
            ' here. Every resource key below starts with it, so a wrong value changes every
            ' lookup.
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            ' The resource suffix after the underscore always repeats the field key argument, here
            ' "_PGCaption" and "PGCaption". When adding a label, keep the two in step or the XML
            ' caption and the resource caption will refer to different entries.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Security Related Details", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch D", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LTXTAssetType.Text = FnAsgnCaptn(xmlDoc, "Asset Type", "AssetType", objTdll.FNReadResource(strMenuId & "_AssetType", strlang, "CAPTION"))
            LCHKIncomeEarned.Text = FnAsgnCaptn(xmlDoc, "Income Earned", "IncomeEarned", objTdll.FNReadResource(strMenuId & "_IncomeEarned", strlang, "CAPTION"))
            LCBOIncomePeriod.Text = FnAsgnCaptn(xmlDoc, "Income Period", "IncomePeriod", objTdll.FNReadResource(strMenuId & "_IncomePeriod", strlang, "CAPTION"))
            LTTCIncome.Text = FnAsgnCaptn(xmlDoc, "Income", "Income", objTdll.FNReadResource(strMenuId & "_Income", strlang, "CAPTION"))
            LCHKUndividedShare.Text = FnAsgnCaptn(xmlDoc, "Undivided Share", "UndividedShare", objTdll.FNReadResource(strMenuId & "_UndividedShare", strlang, "CAPTION"))
            LTXTModelType.Text = FnAsgnCaptn(xmlDoc, "Model Type", "ModelType", objTdll.FNReadResource(strMenuId & "_ModelType", strlang, "CAPTION"))
            LTXTRegnNo.Text = FnAsgnCaptn(xmlDoc, "Registration No", "RegnNo", objTdll.FNReadResource(strMenuId & "_RegnNo", strlang, "CAPTION"))
            LTTNModelYear.Text = FnAsgnCaptn(xmlDoc, "Model Year", "ModelYear", objTdll.FNReadResource(strMenuId & "_ModelYear", strlang, "CAPTION"))
            LCHKRtOfRCBook.Text = FnAsgnCaptn(xmlDoc, "Receipt Of RC Book", "RtOfRCBook", objTdll.FNReadResource(strMenuId & "_RtOfRCBook", strlang, "CAPTION"))
            LCHKRtOfDupKey.Text = FnAsgnCaptn(xmlDoc, "Receipt Of Duplicate Key", "RtOfDupKey", objTdll.FNReadResource(strMenuId & "_RtOfDupKey", strlang, "CAPTION"))
            LTTNNoOfPrevOwners.Text = FnAsgnCaptn(xmlDoc, "No Of Previous Owners", "NoOfPrevOwners", objTdll.FNReadResource(strMenuId & "_NoOfPrevOwners", strlang, "CAPTION"))
            LTTDPurchaseDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Purchase Date", "PurchaseDate", objTdll.FNReadResource(strMenuId & "_PurchaseDate", strlang, "CAPTION"))
            LTTDAssNotedDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Assignment Noted Date", "AssNotedDate", objTdll.FNReadResource(strMenuId & "_AssNotedDate", strlang, "CAPTION"))
            LCHKTradable.Text = FnAsgnCaptn(xmlDoc, "Tradable", "Tradable", objTdll.FNReadResource(strMenuId & "_Tradable", strlang, "CAPTION"))
            LTTCFaceValue.Text = FnAsgnCaptn(xmlDoc, "Face Value", "FaceValue", objTdll.FNReadResource(strMenuId & "_FaceValue", strlang, "CAPTION"))
            LTTCSurrenderValue.Text = FnAsgnCaptn(xmlDoc, "Surrender Value", "SurrenderValue", objTdll.FNReadResource(strMenuId & "_SurrenderValue", strlang, "CAPTION"))
            LTXTModel.Text = FnAsgnCaptn(xmlDoc, "Model", "Model", objTdll.FNReadResource(strMenuId & "_Model", strlang, "CAPTION"))
            LTXTArticleDesc.Text = FnAsgnCaptn(xmlDoc, "Article Description ", "ArticleDesc", objTdll.FNReadResource(strMenuId & "_ArticleDesc", strlang, "CAPTION"))
            ' This label and LTTDPurchaseDate_TEXT share the default text "Purchase Date". The
            ' field key carries the _LON_tConsArtDetl suffix, so the two captions are looked up
            ' under separate keys and can differ.
            LTTDPurchaseDate_LON_tConsArtDetl_TEXT.Text = FnAsgnCaptn(xmlDoc, "Purchase Date", "PurchaseDate_LON_tConsArtDetl", objTdll.FNReadResource(strMenuId & "_PurchaseDate_LON_tConsArtDetl", strlang, "CAPTION"))
            LTTCArticleValue.Text = FnAsgnCaptn(xmlDoc, "Article Value", "ArticleValue", objTdll.FNReadResource(strMenuId & "_ArticleValue", strlang, "CAPTION"))
            LTTDValueDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Value Date", "ValueDate", objTdll.FNReadResource(strMenuId & "_ValueDate", strlang, "CAPTION"))
            LTXTItemDesc.Text = FnAsgnCaptn(xmlDoc, "Item Description", "ItemDesc", objTdll.FNReadResource(strMenuId & "_ItemDesc", strlang, "CAPTION"))
            LTTCTotValue.Text = FnAsgnCaptn(xmlDoc, "Total Value", "TotValue", objTdll.FNReadResource(strMenuId & "_TotValue", strlang, "CAPTION"))
            LTTDValuationDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Valuation Date", "ValuationDate", objTdll.FNReadResource(strMenuId & "_ValuationDate", strlang, "CAPTION"))
            LTTCValueOfStock.Text = FnAsgnCaptn(xmlDoc, "Value Of Stock", "ValueOfStock", objTdll.FNReadResource(strMenuId & "_ValueOfStock", strlang, "CAPTION"))
            LTTNQuantity.Text = FnAsgnCaptn(xmlDoc, "Quantity", "Quantity", objTdll.FNReadResource(strMenuId & "_Quantity", strlang, "CAPTION"))
            LCBOSalesPeriod.Text = FnAsgnCaptn(xmlDoc, "Sales Period", "SalesPeriod", objTdll.FNReadResource(strMenuId & "_SalesPeriod", strlang, "CAPTION"))
            LTTCSalesTrnOver.Text = FnAsgnCaptn(xmlDoc, "Sales Turn Over", "SalesTrnOver", objTdll.FNReadResource(strMenuId & "_SalesTrnOver", strlang, "CAPTION"))
            LTXTHypothecationDetl.Text = FnAsgnCaptn(xmlDoc, "Hypothecation Details", "HypothecationDetl", objTdll.FNReadResource(strMenuId & "_HypothecationDetl", strlang, "CAPTION"))
            LTXTVehicleType.Text = FnAsgnCaptn(xmlDoc, "Vehicle Type", "VehicleType", objTdll.FNReadResource(strMenuId & "_VehicleType", strlang, "CAPTION"))
            LCBOType.Text = FnAsgnCaptn(xmlDoc, "Type", "Type", objTdll.FNReadResource(strMenuId & "_Type", strlang, "CAPTION"))
            LTTNArticleType.Text = FnAsgnCaptn(xmlDoc, "Article Type", "ArticleType", objTdll.FNReadResource(strMenuId & "_ArticleType", strlang, "CAPTION"))
            LTXTMakerName.Text = FnAsgnCaptn(xmlDoc, "Maker Name", "MakerName", objTdll.FNReadResource(strMenuId & "_MakerName", strlang, "CAPTION"))
            ' This is the same pattern as the other Quantity label: the default text is shared,
            ' but the key "Quantity_LON_tFurnMchDetl" keeps this caption's XML entry and resource
            ' entry apart from "Quantity".
            LTTNQuantity_LON_tFurnMchDetl.Text = FnAsgnCaptn(xmlDoc, "Quantity", "Quantity_LON_tFurnMchDetl", objTdll.FNReadResource(strMenuId & "_Quantity_LON_tFurnMchDetl", strlang, "CAPTION"))
            LTXTRCBookNo.Text = FnAsgnCaptn(xmlDoc, "RC Book No", "RCBookNo", objTdll.FNReadResource(strMenuId & "_RCBookNo", strlang, "CAPTION"))
            LTXTInsurNo.Text = FnAsgnCaptn(xmlDoc, "Insurance Number", "InsurNo", objTdll.FNReadResource(strMenuId & "_InsurNo", strlang, "CAPTION"))
            LCBOStatus.Text = FnAsgnCaptn(xmlDoc, "Status", "Status", objTdll.FNReadResource(strMenuId & "_Status", strlang, "CAPTION"))
            LTTDInsurFrm_TEXT.Text = FnAsgnCaptn(xmlDoc, "Insurance From Date", "InsurFrm", objTdll.FNReadResource(strMenuId & "_InsurFrm", strlang, "CAPTION"))
            LTTDInsurTo_TEXT.Text = FnAsgnCaptn(xmlDoc, "Insurance To Date", "InsurTo", objTdll.FNReadResource(strMenuId & "_InsurTo", strlang, "CAPTION"))
            LTTCInsurAmt.Text = FnAsgnCaptn(xmlDoc, "Insurance Amount", "InsurAmt", objTdll.FNReadResource(strMenuId & "_InsurAmt", strlang, "CAPTION"))
            LTTCInsurPremAmt.Text = FnAsgnCaptn(xmlDoc, "Insurance Premium Amount", "InsurPremAmt", objTdll.FNReadResource(strMenuId & "_InsurPremAmt", strlang, "CAPTION"))
            LTXTInsurCoName.Text = FnAsgnCaptn(xmlDoc, "Insurance company Name", "InsurCoName", objTdll.FNReadResource(strMenuId & "_InsurCoName", strlang, "CAPTION"))
            LMULInsurDesc.Text = FnAsgnCaptn(xmlDoc, "Insurance Description", "InsurDesc", objTdll.FNReadResource(strMenuId & "_InsurDesc", strlang, "CAPTION"))
            LCHKInsurReq.Text = FnAsgnCaptn(xmlDoc, "Is Insurance Required", "InsurReq", objTdll.FNReadResource(strMenuId & "_InsurReq", strlang, "CAPTION"))
            LTXTSecCode.Text = FnAsgnCaptn(xmlDoc, "SecCode", "SecCode", objTdll.FNReadResource(strMenuId & "_SecCode", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LCHKCollExt.Text = FnAsgnCaptn(xmlDoc, "Security ID Already Exists", "CollExt", objTdll.FNReadResource(strMenuId & "_CollExt", strlang, "CAPTION"))
            LTXTColl_ID.Text = FnAsgnCaptn(xmlDoc, "Security ID", "Coll_ID", objTdll.FNReadResource(strMenuId & "_Coll_ID", strlang, "CAPTION"))
            LTXTColDetail.Text = FnAsgnCaptn(xmlDoc, "Security Detail", "ColDetail", objTdll.FNReadResource(strMenuId & "_ColDetail", strlang, "CAPTION"))
            LMULDescr.Text = FnAsgnCaptn(xmlDoc, "Security Description", "Descr", objTdll.FNReadResource(strMenuId & "_Descr", strlang, "CAPTION"))
            LTTDCollDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Security Date", "CollDate", objTdll.FNReadResource(strMenuId & "_CollDate", strlang, "CAPTION"))
            LTTCSecWorth.Text = FnAsgnCaptn(xmlDoc, "Security Worth", "SecWorth", objTdll.FNReadResource(strMenuId & "_SecWorth", strlang, "CAPTION"))
            ' The default text reads "Lendable Amount" while the key and resource suffix are
            ' "Margin". Lookups go by the key, so renaming the key changes which entry is found,
            ' but editing the literal does not.
            LTTCMargin.Text = FnAsgnCaptn(xmlDoc, "Lendable Amount", "Margin", objTdll.FNReadResource(strMenuId & "_Margin", strlang, "CAPTION"))
            LTTDDate_Title_Deeds_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Title Deeds", "Date_Title_Deeds", objTdll.FNReadResource(strMenuId & "_Date_Title_Deeds", strlang, "CAPTION"))
            LTXTDoc_In.Text = FnAsgnCaptn(xmlDoc, "Document In", "Doc_In", objTdll.FNReadResource(strMenuId & "_Doc_In", strlang, "CAPTION"))
            LTXTElecFilePath.Text = FnAsgnCaptn(xmlDoc, "Electronic File Path", "ElecFilePath", objTdll.FNReadResource(strMenuId & "_ElecFilePath", strlang, "CAPTION"))
            LTXTElecFileName.Text = FnAsgnCaptn(xmlDoc, "Electronic File Name", "ElecFileName", objTdll.FNReadResource(strMenuId & "_ElecFileName", strlang, "CAPTION"))
            LTXTDocLocation.Text = FnAsgnCaptn(xmlDoc, "Document Location", "DocLocation", objTdll.FNReadResource(strMenuId & "_DocLocation", strlang, "CAPTION"))
            LTXTDocName.Text = FnAsgnCaptn(xmlDoc, "Document Name", "DocName", objTdll.FNReadResource(strMenuId & "_DocName", strlang, "CAPTION"))
            LTTDDocDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Document Date", "DocDt", objTdll.FNReadResource(strMenuId & "_DocDt", strlang, "CAPTION"))
            LTTDDocDueDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Document Due Date", "DocDueDt", objTdll.FNReadResource(strMenuId & "_DocDueDt", strlang, "CAPTION"))
            LMULDocDetails.Text = FnAsgnCaptn(xmlDoc, "Document Details", "DocDetails", objTdll.FNReadResource(strMenuId & "_DocDetails", strlang, "CAPTION"))
            LTTDEncumFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Encumberance From Date", "EncumFrmDt", objTdll.FNReadResource(strMenuId & "_EncumFrmDt", strlang, "CAPTION"))
            LTTDEncumToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Encumberance To Date", "EncumToDt", objTdll.FNReadResource(strMenuId & "_EncumToDt", strlang, "CAPTION"))
            LTXTLocation.Text = FnAsgnCaptn(xmlDoc, "Location", "Location", objTdll.FNReadResource(strMenuId & "_Location", strlang, "CAPTION"))
            LCBOUnitSqfeet_Meter.Text = FnAsgnCaptn(xmlDoc, "UnitSqfeet_Meter", "UnitSqfeet_Meter", objTdll.FNReadResource(strMenuId & "_UnitSqfeet_Meter", strlang, "CAPTION"))
            LTTNArea.Text = FnAsgnCaptn(xmlDoc, "Area", "Area", objTdll.FNReadResource(strMenuId & "_Area", strlang, "CAPTION"))
            LMULLegalOpinion.Text = FnAsgnCaptn(xmlDoc, "Legal Opinion", "LegalOpinion", objTdll.FNReadResource(strMenuId & "_LegalOpinion", strlang, "CAPTION"))
            ' The literal "Advocate Code" and the key "AuditorName" differ. The resource lookup
            ' uses "_AuditorName", so that key is what has to exist in the resource store.
            LTXTAuditorName.Text = FnAsgnCaptn(xmlDoc, "Advocate Code", "AuditorName", objTdll.FNReadResource(strMenuId & "_AuditorName", strlang, "CAPTION"))
            LTXTManufactureBy.Text = FnAsgnCaptn(xmlDoc, "Manufactured By", "ManufactureBy", objTdll.FNReadResource(strMenuId & "_ManufactureBy", strlang, "CAPTION"))
            LTTDManufactureDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Manufactured Date", "ManufactureDate", objTdll.FNReadResource(strMenuId & "_ManufactureDate", strlang, "CAPTION"))
            LCBONew_or_Old.Text = FnAsgnCaptn(xmlDoc, "New Or Old", "New_or_Old", objTdll.FNReadResource(strMenuId & "_New_or_Old", strlang, "CAPTION"))
            LTTDDate_Of_Purchase_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Purchase", "Date_Of_Purchase", objTdll.FNReadResource(strMenuId & "_Date_Of_Purchase", strlang, "CAPTION"))
            LTTNEngineNo.Text = FnAsgnCaptn(xmlDoc, "Engine No", "EngineNo", objTdll.FNReadResource(strMenuId & "_EngineNo", strlang, "CAPTION"))
            LTTNChassisNo.Text = FnAsgnCaptn(xmlDoc, "Chassis No", "ChassisNo", objTdll.FNReadResource(strMenuId & "_ChassisNo", strlang, "CAPTION"))
            LTXTDocNo.Text = FnAsgnCaptn(xmlDoc, "Document No", "DocNo", objTdll.FNReadResource(strMenuId & "_DocNo", strlang, "CAPTION"))
            LTTNNo_Of_Units.Text = FnAsgnCaptn(xmlDoc, "No Of Units", "No_Of_Units", objTdll.FNReadResource(strMenuId & "_No_Of_Units", strlang, "CAPTION"))
            LTTDDueDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Due Date", "DueDate", objTdll.FNReadResource(strMenuId & "_DueDate", strlang, "CAPTION"))
            LTTCValue_per_Unit.Text = FnAsgnCaptn(xmlDoc, "Value per Unit", "Value_per_Unit", objTdll.FNReadResource(strMenuId & "_Value_per_Unit", strlang, "CAPTION"))
            LTTCPledgeToBank.Text = FnAsgnCaptn(xmlDoc, "Pledge To Bank", "PledgeToBank", objTdll.FNReadResource(strMenuId & "_PledgeToBank", strlang, "CAPTION"))
            LTTCPledgeToOthIns.Text = FnAsgnCaptn(xmlDoc, "PledgeTo Other Institutions", "PledgeToOthIns", objTdll.FNReadResource(strMenuId & "_PledgeToOthIns", strlang, "CAPTION"))
            LCBOSecOwnedBy.Text = FnAsgnCaptn(xmlDoc, "Security Owned By", "SecOwnedBy", objTdll.FNReadResource(strMenuId & "_SecOwnedBy", strlang, "CAPTION"))
            LTXTSecOwnerBrID.Text = FnAsgnCaptn(xmlDoc, "Security Owner Branch ID", "SecOwnerBrID", objTdll.FNReadResource(strMenuId & "_SecOwnerBrID", strlang, "CAPTION"))
            LTXTSecOwnerCusID.Text = FnAsgnCaptn(xmlDoc, "Security Owner Customer/Folio NO", "SecOwnerCusID", objTdll.FNReadResource(strMenuId & "_SecOwnerCusID", strlang, "CAPTION"))
            ' For the section headings, the GN_ in the label name is not part of the key: the
            ' field key and resource suffix are just "PROPERTY", "AUTOMOBILES" and so on.
            LTXTGN_PROPERTY.Text = FnAsgnCaptn(xmlDoc, "PROPERTY", "PROPERTY", objTdll.FNReadResource(strMenuId & "_PROPERTY", strlang, "CAPTION"))
            LTXTGN_AUTOMOBILES.Text = FnAsgnCaptn(xmlDoc, "AUTOMOBILES", "AUTOMOBILES", objTdll.FNReadResource(strMenuId & "_AUTOMOBILES", strlang, "CAPTION"))
            LTXTGN_FORM_SECURITY.Text = FnAsgnCaptn(xmlDoc, "FORM_SECURITY", "FORM_SECURITY", objTdll.FNReadResource(strMenuId & "_FORM_SECURITY", strlang, "CAPTION"))
            LTXTGN_CONSUMER_ARTICLES.Text = FnAsgnCaptn(xmlDoc, "CONSUMER_ARTICLES", "CONSUMER_ARTICLES", objTdll.FNReadResource(strMenuId & "_CONSUMER_ARTICLES", strlang, "CAPTION"))
            LTXTGN_STOCK_IN_TRADE.Text = FnAsgnCaptn(xmlDoc, "STOCK_IN_TRADE", "STOCK_IN_TRADE", objTdll.FNReadResource(strMenuId & "_STOCK_IN_TRADE", strlang, "CAPTION"))
            LTXTGN_FURNITURE_MACHINERY.Text = FnAsgnCaptn(xmlDoc, "FURNITURE_MACHINERY", "FURNITURE_MACHINERY", objTdll.FNReadResource(strMenuId & "_FURNITURE_MACHINERY", strlang, "CAPTION"))
            LTXTGN_SECURITYDOCUMENTS.Text = FnAsgnCaptn(xmlDoc, "SECURITYDOCUMENTS", "SECURITYDOCUMENTS", objTdll.FNReadResource(strMenuId & "_SECURITYDOCUMENTS", strlang, "CAPTION"))
        Catch
            ' The exception is rethrown unchanged. The first failing lookup stops the remaining
            ' assignments, and labels set before it keep their new text.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The action is chosen from ToolTxt.Value after trimming. Only "G", "H" and "U" do anything,
    ''' and any other value falls through without effect. When blnFrmShowMsg is True, the audit
    ''' entry is skipped, but everything else runs the same way.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            ' The menu id, screen id, menu path and ACR are read once from the hidden query-string
            ' field. All four are needed to rebuild the query string when this method redirects to
            ' the add page.
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim strMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim strACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            ' In the get-draft branch, the audit entry is written first. Then the operation tag
            ' decides between redirecting to the add page and loading the draft on this page.
            If ToolTxt.Value.Trim = "G" Then
                ' The audit call records the session's unique id and user id, the menu id, today's
                ' date formatted with Global_asax.DateFormat, and the action name "GetDraft". The
                ' other branches differ only in that action name.
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                ' A tag of "V" means the request is handed to the add page instead of handled
                ' here. Any other tag value, including an empty one, takes the Else path and runs
                ' ProcGetDraftAction in place.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' The requested action is stored under the screen id followed by "CALLED". For
                    ' example, screen id S12 gives the key "S12CALLED" with value "G". Session.Add
                    ' replaces an existing value under the same name, so the latest request wins.
                    Session.Add(strScrId & "CALLED", "G")
                    ' The tag is changed to "G" before storage is written, so the state saved in
                    ' the next two calls already carries the new operation.
                    FnChangeColValues("evOprtnTag", "G", False)
                    ' Entity columns and then dataset fields are copied into storage and session
                    ' before the redirect. The next request gets its state only from what is saved
                    ' here.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Passing False to Response.Redirect lets the method finish normally
                        ' instead of ending the response with a thread abort. The child variant
                        ' appends CHILD=YES. For example, the URL becomes
                        ' StrAddPageName?ACR=a&MID=m&SCR=s&MPT=p&CHILD=YES.
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                    End If
                Else
                    ' When the tag is not "V", the tag is set to "G" before ProcGetDraftAction
                    ' runs. Storage and session are saved after the action, so they hold what the
                    ' action loaded.
                    FnChangeColValues("evOprtnTag", "G", False)
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' This stores "H" under the screen id plus "CALLED", overwriting any earlier
                    ' value such as a "G" left by a previous get-draft request on the same screen.
                    Session.Add(strScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H", False)
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' The redirect URL is built the same way as in the get-draft branch, so a
                        ' change to the query-string format must be made in all six redirect
                        ' calls.
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H", False)
                    ' ProcGetHistoryAction runs after the tag is set to "H". Storage is saved
                    ' afterwards, so the saved state reflects the history result.
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' This stores "U" under the screen id plus "CALLED". For example, screen id
                    ' S12 ends with "S12CALLED" set to "U" just before the redirect.
                    Session.Add(strScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U", False)
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U", False)
                    ' ProcGetUnauthorised runs only on the in-place path. On the "V" path it is
                    ' not called here, and only the saved tag and session value go forward with
                    ' the redirect.
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            End If
        Catch
            ' The exception is rethrown unchanged. Steps done before the failure, such as an audit
            ' entry or a session write, stay in effect.
            Throw
        End Try
    End Function

End Class
