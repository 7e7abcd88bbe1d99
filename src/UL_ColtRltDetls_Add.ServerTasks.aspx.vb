Option Strict On
Imports System.IO
Imports TTUtils.CommonUtils

Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

#End Region

    ''' <summary>
    ''' Returns the captions for the page's controls as one XML string, keyed by control name.
    ''' Entries run in alphabetical order of PageCtlName, ignoring case. A field that appears for
    ''' several tables has one entry per table, with the table name as a suffix, such as
    ''' Coll_ID_LON_tCollatProp. Each of those controls needs its own entry, even when the caption
    ''' is the same.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        ' Every piece of the text is a string literal, so the result depends on no session value,
        ' request or page field, and two calls give equal strings. A new entry goes where the
        ' summary's case-insensitive order puts it. For example, a CollValue entry would sit after
        ' CollType and before ColtDetGrd, because "collv" sorts after "collt" and "coll" sorts
        ' before "colt". DataSet.ReadXml infers no key from this shape, so a PageCtlName written
        ' in two Table elements is not rejected; it becomes two rows with the same name.
        Dim strXMLforCaption As String
        ' Each piece is its own Visual Basic string literal joined to the next with &, so a new
        ' entry needs all of its pieces written the same way. Leaving out the & between two
        ' literals is a compile error, not a malformed string. Inside a literal a double quote is
        ' written twice, as in "a ""b""". The XML escaping of & and < still applies on top of
        ' that, because the XML reader sees the text after Visual Basic has joined it.
        Try

            ' The text is raw XML: a root DETAIL holding one Table element per control, each with
            ' a PageCtlName and a PageCtlCaption. DataSet.ReadXml reads this shape as a single
            ' table named Table with those two columns. A caption containing & or < has to be
            ' written as &amp; or &lt;, or the string stops being well-formed XML. Spacing between
            ' tags does not matter. Text inside PageCtlCaption is kept as written, including the
            ' trailing space after Article Description.
            strXMLforCaption = "<DETAIL>" & _
                      "  <Table>" & _
                      "    <PageCtlName>AcctID</PageCtlName>" & _
                      "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>AcctID_FK</PageCtlName>" & _
                      "    <PageCtlCaption>AcctID_FK</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Area</PageCtlName>" & _
                      "    <PageCtlCaption>Area</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ArticleDesc</PageCtlName>" & _
                      "    <PageCtlCaption>Article Description </PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ArticleType</PageCtlName>" & _
                      "    <PageCtlCaption>Article Type</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ArticleValue</PageCtlName>" & _
                      "    <PageCtlCaption>Article Value</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>AssetType</PageCtlName>" & _
                      "    <PageCtlCaption>Asset Type</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>AssNotedDate</PageCtlName>" & _
                      "    <PageCtlCaption>Assignment Noted Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>AuditorName</PageCtlName>" & _
                      "    <PageCtlCaption>Advocate Code</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>AUTOMOBILES</PageCtlName>" & _
                      "    <PageCtlCaption>AUTOMOBILES</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>BrID</PageCtlName>" & _
                      "    <PageCtlCaption>Branch D</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>BrID_FK</PageCtlName>" & _
                      "    <PageCtlCaption>BrID_FK</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>BusnsDate</PageCtlName>" & _
                      "    <PageCtlCaption>BusnsDate</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ChassisNo</PageCtlName>" & _
                      "    <PageCtlCaption>Chassis No</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ColDetail</PageCtlName>" & _
                      "    <PageCtlCaption>Security Detail</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Coll_ID</PageCtlName>" & _
                      "    <PageCtlCaption>Security ID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Coll_ID_LON_tCollatAcctLink</PageCtlName>" & _
                      "    <PageCtlCaption>Coll_ID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Coll_ID_LON_tCollatAMDetl</PageCtlName>" & _
                      "    <PageCtlCaption>Coll_ID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Coll_ID_LON_tCollatDocuments</PageCtlName>" & _
                      "    <PageCtlCaption>Coll_ID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Coll_ID_LON_tCollatProp</PageCtlName>" & _
                      "    <PageCtlCaption>Coll_ID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Coll_ID_LON_tCollatPSDetl</PageCtlName>" & _
                      "    <PageCtlCaption>Coll_ID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Coll_ID_LON_tConsArtDetl</PageCtlName>" & _
                      "    <PageCtlCaption>Coll_ID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Coll_ID_LON_tFurnMchDetl</PageCtlName>" & _
                      "    <PageCtlCaption>Coll_ID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Coll_ID_LON_tStkTrdDetl</PageCtlName>" & _
                      "    <PageCtlCaption>Coll_ID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>CollatDoc</PageCtlName>" & _
                      "    <PageCtlCaption>Security Document Details</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>CollDate</PageCtlName>" & _
                      "    <PageCtlCaption>Security Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>CollExt</PageCtlName>" & _
                      "    <PageCtlCaption>Security ID Already Exists</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>CollType</PageCtlName>" & _
                      "    <PageCtlCaption>Security Type</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ColtDetGrd</PageCtlName>" & _
                      "    <PageCtlCaption>Security Details</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>CONSUMER_ARTICLES</PageCtlName>" & _
                      "    <PageCtlCaption>CONSUMER_ARTICLES</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Date_Of_Purchase</PageCtlName>" & _
                      "    <PageCtlCaption>Date Of Purchase</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Date_Title_Deeds</PageCtlName>" & _
                      "    <PageCtlCaption>Date Title Deeds</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Descr</PageCtlName>" & _
                      "    <PageCtlCaption>Security Description</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Doc_In</PageCtlName>" & _
                      "    <PageCtlCaption>Document In</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>DocDetails</PageCtlName>" & _
                      "    <PageCtlCaption>Document Details</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>DocDt</PageCtlName>" & _
                      "    <PageCtlCaption>Document Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>DocDueDt</PageCtlName>" & _
                      "    <PageCtlCaption>Document Due Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>DocLocation</PageCtlName>" & _
                      "    <PageCtlCaption>Document Location</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>DocName</PageCtlName>" & _
                      "    <PageCtlCaption>Document Name</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>DocNo</PageCtlName>" & _
                      "    <PageCtlCaption>Document No</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>DueDate</PageCtlName>" & _
                      "    <PageCtlCaption>Due Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ElecFileName</PageCtlName>" & _
                      "    <PageCtlCaption>Electronic File Name</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ElecFilePath</PageCtlName>" & _
                      "    <PageCtlCaption>Electronic File Path</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>EncumFrmDt</PageCtlName>" & _
                      "    <PageCtlCaption>Encumberance From Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>EncumToDt</PageCtlName>" & _
                      "    <PageCtlCaption>Encumberance To Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>EngineNo</PageCtlName>" & _
                      "    <PageCtlCaption>Engine No</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>FaceValue</PageCtlName>" & _
                      "    <PageCtlCaption>Face Value</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>FORM_SECURITY</PageCtlName>" & _
                      "    <PageCtlCaption>FORM_SECURITY</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>FURNITURE_MACHINERY</PageCtlName>" & _
                      "    <PageCtlCaption>FURNITURE_MACHINERY</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>HdnColtDocuments</PageCtlName>" & _
                      "    <PageCtlCaption>Security Document Details</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>HypothecationDetl</PageCtlName>" & _
                      "    <PageCtlCaption>Hypothecation Details</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Income</PageCtlName>" & _
                      "    <PageCtlCaption>Income</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>IncomeEarned</PageCtlName>" & _
                      "    <PageCtlCaption>Income Earned</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>IncomePeriod</PageCtlName>" & _
                      "    <PageCtlCaption>Income Period</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>InsurAmt</PageCtlName>" & _
                      "    <PageCtlCaption>Insurance Amount</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>InsurCoName</PageCtlName>" & _
                      "    <PageCtlCaption>Insurance company Name</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>InsurDesc</PageCtlName>" & _
                      "    <PageCtlCaption>Insurance Description</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>InsurFrm</PageCtlName>" & _
                      "    <PageCtlCaption>Insurance From Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>InsurNo</PageCtlName>" & _
                      "    <PageCtlCaption>Insurance Number</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>InsurPremAmt</PageCtlName>" & _
                      "    <PageCtlCaption>Insurance Premium Amount</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>InsurReq</PageCtlName>" & _
                      "    <PageCtlCaption>Is Insurance Required</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>InsurTo</PageCtlName>" & _
                      "    <PageCtlCaption>Insurance To Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ItemDesc</PageCtlName>" & _
                      "    <PageCtlCaption>Item Description</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>LegalOpinion</PageCtlName>" & _
                      "    <PageCtlCaption>Legal Opinion</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Location</PageCtlName>" & _
                      "    <PageCtlCaption>Location</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>MakerName</PageCtlName>" & _
                      "    <PageCtlCaption>Maker Name</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ManufactureBy</PageCtlName>" & _
                      "    <PageCtlCaption>Manufactured By</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ManufactureDate</PageCtlName>" & _
                      "    <PageCtlCaption>Manufactured Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Margin</PageCtlName>" & _
                      "    <PageCtlCaption>Lendable Amount</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>MarginHdn</PageCtlName>" & _
                      "    <PageCtlCaption>MarginHdn</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Model</PageCtlName>" & _
                      "    <PageCtlCaption>Model</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ModelType</PageCtlName>" & _
                      "    <PageCtlCaption>Model Type</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ModelYear</PageCtlName>" & _
                      "    <PageCtlCaption>Model Year</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>New_or_Old</PageCtlName>" & _
                      "    <PageCtlCaption>New Or Old</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>No_Of_Units</PageCtlName>" & _
                      "    <PageCtlCaption>No Of Units</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>NoOfPrevOwners</PageCtlName>" & _
                      "    <PageCtlCaption>No Of Previous Owners</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>OprBrID</PageCtlName>" & _
                      "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>PGCaption</PageCtlName>" & _
                      "    <PageCtlCaption>Security Related Details</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>PledgeToBank</PageCtlName>" & _
                      "    <PageCtlCaption>Pledge To Bank</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>PledgeToOthIns</PageCtlName>" & _
                      "    <PageCtlCaption>PledgeTo Other Institutions</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>PrdID</PageCtlName>" & _
                      "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>PrdID_FK</PageCtlName>" & _
                      "    <PageCtlCaption>PrdID_FK</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>PROPERTY</PageCtlName>" & _
                      "    <PageCtlCaption>PROPERTY</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>PurchaseDate</PageCtlName>" & _
                      "    <PageCtlCaption>Purchase Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>PurchaseDate_LON_tConsArtDetl</PageCtlName>" & _
                      "    <PageCtlCaption>Purchase Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Quantity</PageCtlName>" & _
                      "    <PageCtlCaption>Quantity</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Quantity_LON_tFurnMchDetl</PageCtlName>" & _
                      "    <PageCtlCaption>Quantity</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>RCBookNo</PageCtlName>" & _
                      "    <PageCtlCaption>RC Book No</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>RegnNo</PageCtlName>" & _
                      "    <PageCtlCaption>Registration No</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>RtOfDupKey</PageCtlName>" & _
                      "    <PageCtlCaption>Receipt Of Duplicate Key</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>RtOfRCBook</PageCtlName>" & _
                      "    <PageCtlCaption>Receipt Of RC Book</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>SalesPeriod</PageCtlName>" & _
                      "    <PageCtlCaption>Sales Period</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>SalesTrnOver</PageCtlName>" & _
                      "    <PageCtlCaption>Sales Turn Over</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>SecCode</PageCtlName>" & _
                      "    <PageCtlCaption>SecCode</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>SecOwnedBy</PageCtlName>" & _
                      "    <PageCtlCaption>Security Owned By</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>SecOwnerBrID</PageCtlName>" & _
                      "    <PageCtlCaption>Security Owner Branch ID</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>SecOwnerCusID</PageCtlName>" & _
                      "    <PageCtlCaption>Security Owner Customer/Folio NO</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>SECURITYDOCUMENTS</PageCtlName>" & _
                      "    <PageCtlCaption>SECURITYDOCUMENTS</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>SecWorth</PageCtlName>" & _
                      "    <PageCtlCaption>Security Worth</PageCtlCaption>" & _
                    "  </Table>" & _
                                    " <Table>" & _
                      "    <PageCtlName>SeqNo</PageCtlName>" & _
                      "    <PageCtlCaption>SeqNo</PageCtlCaption>" & _
                      "  </Table>" & _
                                    " <Table>" & _
                      "    <PageCtlName>Status</PageCtlName>" & _
                      "    <PageCtlCaption>Status</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>STOCK_IN_TRADE</PageCtlName>" & _
                      "    <PageCtlCaption>STOCK_IN_TRADE</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>SurrenderValue</PageCtlName>" & _
                      "    <PageCtlCaption>Surrender Value</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>TotValue</PageCtlName>" & _
                      "    <PageCtlCaption>Total Value</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Tradable</PageCtlName>" & _
                      "    <PageCtlCaption>Tradable</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Type</PageCtlName>" & _
                      "    <PageCtlCaption>Type</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>UndividedShare</PageCtlName>" & _
                      "    <PageCtlCaption>Undivided Share</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>UnitSqfeet_Meter</PageCtlName>" & _
                      "    <PageCtlCaption>UnitSqfeet_Meter</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ValuationDate</PageCtlName>" & _
                      "    <PageCtlCaption>Valuation Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>Value_per_Unit</PageCtlName>" & _
                      "    <PageCtlCaption>Value per Unit</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ValueDate</PageCtlName>" & _
                      "    <PageCtlCaption>Value Date</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>ValueOfStock</PageCtlName>" & _
                      "    <PageCtlCaption>Value Of Stock</PageCtlCaption>" & _
                      "  </Table>" & _
                      "  <Table>" & _
                      "    <PageCtlName>VehicleType</PageCtlName>" & _
                      "    <PageCtlCaption>Vehicle Type</PageCtlCaption>" & _
                      "  </Table>" & _
                   "</DETAIL>"

            ' The string is built again on every call; nothing is cached between calls.
            Return strXMLforCaption

        Catch ex As Exception
            ' Throw without an argument rethrows the caught exception with its stack trace intact,
            ' so callers see the same failure they would see without the Try.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' No Return statement and no assignment to the function name appear here, so every call ends
    ''' by returning Nothing, whatever TaskName holds. Under Option Strict On the Object result has
    ''' to be converted explicitly before a caller can use it as a narrower type. Any such
    ''' conversion or test will only ever see Nothing from this method as it stands.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String) As Object
        ' The only statement under this Try is a Select Case on a String, and comparing strings
        ' does not throw for any TaskName. That includes Nothing, which Visual Basic compares as
        ' equal to "", and "" matches none of the codes. With the Cases as they are, the Catch
        ' below is not reached.
        Try
            ' Task names are matched as whole strings against the TSK_ codes below. A name with no
            ' matching Case passes through without error.
            Select Case TaskName
                ' The Cases are tried from top to bottom, and the first code equal to TaskName is
                ' taken; since all ten codes differ, their order decides nothing. Each Case has no
                ' statements, so a match on TSK_AM ends the same way as a name that matches
                ' nothing: control goes to End Select and the method returns Nothing. Whether a
                ' lower-case tsk_am also matches depends on the Option Compare setting in effect;
                ' none is set in this file.
                Case "TSK_AM"
                ' This code and TSK_COLLID_ENB on the next line differ only in their last three
                ' letters. Because whole strings are compared, a TaskName of TSK_COLLID alone, or
                ' TSK_COLLID_DSB with a trailing space, matches neither Case.
                Case "TSK_COLLID_DSB"
                Case "TSK_COLLID_ENB"
                Case "TSK_CONSART"
                Case "TSK_FURN"
                Case "TSK_PROP"
                Case "TSK_PS"
                ' This code and TSK_ShowALL mix lower- and upper-case letters, unlike the other
                ' codes. Under a binary comparison a caller must send exactly this casing;
                ' TSK_SECTYPE_DSB or TSK_SHOWALL would match no Case and fall through.
                Case "TSK_SecType_DSB"
                Case "TSK_ShowALL"
                ' No Case Else follows, so an unknown code raises nothing. Since every path
                ' returns Nothing, a caller cannot tell from the result whether its code matched
                ' one of these Cases.
                Case "TSK_STK"
            End Select
        Catch
            ' This plain Catch and the Catch ex As Exception in FnXMLforCaption both do nothing
            ' but rethrow, so the two methods hand failures to callers the same way. No logging or
            ' cleanup runs on the way out of either.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the parent menu ID, the parent screen ID and the parent screen's field data, as XML,
    ''' from session onto objOMan. No return value is assigned, so callers get Nothing; the work is
    ''' the change to objOMan.
    ''' </summary>
    Private Function FnAsgnPrntValToOMProp() As Object
        ' The loop writes straight into objOMan as it goes and keeps no copy, so IsChildPage,
        ' Session("PrntIDs") and the parent's DsFlds entry must all be in place before this runs.
        ' Suppose FnSplit returns the parts M1, S7 and X9. Then total is 2: i = 0 stores M1 as
        ' ParentMnuId, i = 1 stores S7 as ParentScrId and reads Session("S7DsFlds"), and i = 2
        ' matches no Case. If FnSplit returns an empty array, total is -1 and the loop body never
        ' runs. If it returns Nothing, reading Length throws NullReferenceException, which the
        ' Catch rethrows.
        Try
            ' When this is False nothing is read from session, and the parent properties on
            ' objOMan keep whatever values they already had.
            If IsChildPage = True Then
                '** Get the Array of Parents in the Heirarchy.
                Dim AryPrntIDs() As String = FnSplit(CStr(Session("PrntIDs")), "|")

                '** Count is 1 less than length of split array.
                Dim total As Integer = AryPrntIDs.Length - 1
                '** Loop through the Split Array and assign the Values to the Object's Parent Properties.
                For i As Integer = 0 To total
                    ' Only positions 0 and 1 are used: 0 is the parent menu and 1 the parent
                    ' screen. The loop walks any further parts of PrntIDs but ignores them. With a
                    ' single part, ParentScrId and ParentXML keep their earlier values.
                    Select Case i
                        ' The part is stored exactly as FnSplit returns it; this code does no
                        ' trimming, no check for an empty string and no lookup against known
                        ' menus. Because Case 0 runs on the first pass, ParentMnuId has already
                        ' been replaced by the time Case 1 reads the session DataSet.
                        Case 0 : objOMan.ParentMnuId = AryPrntIDs(i)
                        ' ParentScrId is assigned before the session read on the following lines.
                        ' If that read or the cast throws, the exception leaves with ParentMnuId
                        ' and ParentScrId already holding the new IDs while ParentXML keeps its
                        ' earlier value. A caller that catches the exception therefore holds an
                        ' objOMan whose parent properties describe two different parents.
                        Case 1
                            objOMan.ParentScrId = AryPrntIDs(i)
                            ' The session key is the parent screen ID with "DsFlds" appended, so
                            ' for parts M1 and S7 the DataSet is read from Session("S7DsFlds").
                            ' That entry must hold a DataSet when this runs. A missing entry gives
                            ' Nothing, and GetXml then throws. An entry of another type makes
                            ' CType throw. Either exception leaves through the rethrow below.
                            Dim DsPF As DataSet = CType(Session(AryPrntIDs(i) & "DsFlds"), DataSet)
                            ' GetXml gives the DataSet's data as XML without the schema, so
                            ' ParentXML carries the parent's field values but not their column
                            ' types.
                            objOMan.ParentXML = DsPF.GetXml
                    End Select
                Next
            End If
        Catch
            ' Same plain rethrow as in FnXMLforCaption; a session or cast failure reaches the
            ' caller unchanged.
            Throw
        End Try
    End Function

End Class
