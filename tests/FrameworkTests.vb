' The framework layer (src/Framework): the page/object-manager message, the numeric text box, menu
' rights and Get It.
Imports WELNONOFRW.FRW.TTXMLMessage

Public Class FrameworkTests
    Private Const cSecuredLoan As String = "/UL_SecuredLoan_Add.aspx?MID=LON19&SCR=SCR19&MPT=Loans/SecuredLoan&ACR=NMVDFCARGHUEPL"

    Private Shared Function FnEntVar(ByVal strName As String, ByVal strValue As String) As Collection
        Dim col As New Collection
        col.Add(strValue, "INNERTEXT")
        col.Add(strName, "NAME")
        Return col
    End Function

    ' The page's dataset goes to the object manager, which rebuilds it from the inline schema,
    ' changes it and replies; the page reloads its own dataset and entries in place.
    <Fact>
    Public Sub MessageRoundTripKeepsEveryTableAndColumn()
        Dim dsPage As New DataSet("DETAIL")
        Dim dt As DataTable = dsPage.Tables.Add("LON_tInstEnt")
        dt.Columns.Add("AcctID", GetType(String))
        dt.Columns.Add("LoanAmt", GetType(Double))
        dt.Columns.Add("Grd_GridRecCnt", GetType(Integer))
        dt.Rows.Add("1001", 2500.5, 3)
        dsPage.Tables.Add("TBLOMTASK").Columns.Add("CTLID")
        Dim colPage() As Collection = {FnEntVar("evUsrId", "ADMIN"), FnEntVar("evOprtnTag", Nothing)}
        Dim objMsg As New clsXMLMessage

        Dim colOM() As Collection = Nothing, dsOM As DataSet = Nothing, strErr As String = Nothing
        objMsg.FuncGetXMLString(objMsg.FuncSetXMLString(colPage, dsPage, "<ERRMSG></ERRMSG>"), colOM, dsOM, strErr)
        Assert.Equal("ADMIN", colOM(0)("INNERTEXT"))
        Assert.Equal("", colOM(1)("INNERTEXT"))
        Assert.Equal(GetType(Double), dsOM.Tables("LON_tInstEnt").Columns("LoanAmt").DataType)
        Assert.Equal(0, dsOM.Tables("TBLOMTASK").Rows.Count)
        dsOM.Tables("LON_tInstEnt").Rows(0)("LoanAmt") = 3000
        dsOM.Tables("TBLOMTASK").Rows.Add("TXTAcctID")
        colOM(1).Remove("INNERTEXT") : colOM(1).Add("N", "INNERTEXT")

        Dim strReply As String = objMsg.FuncSetXMLString(colOM, dsOM, Nothing)
        objMsg.FuncGetXMLString(strReply, colPage, dsPage, strErr, dsPage.GetXmlSchema)
        Assert.Same(dt, dsPage.Tables("LON_tInstEnt"))
        Assert.Equal(3, dt.Columns.Count)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(3000.0, dt.Rows(0)("LoanAmt"))
        Assert.Equal(3, dt.Rows(0)("Grd_GridRecCnt"))
        Assert.Equal("TXTAcctID", dsPage.Tables("TBLOMTASK").Rows(0)("CTLID"))
        Assert.Equal("N", colPage(1)("INNERTEXT"))
        Assert.Equal("<ERRMSG></ERRMSG>", strErr)
    End Sub

    ' The ERRMSG of a reply reaches the page as XML it can load and place in a quoted script string.
    <Fact>
    Public Sub ErrMsgOfTheReplyIsReadForTheScript()
        Dim objMsg As New clsXMLMessage
        Dim strReply As String = objMsg.FuncSetXMLString(Nothing, Nothing, "<ERRMSG><BRExceptions><MSGVALUE>Customer's limit" & vbLf & "exceeded</MSGVALUE></BRExceptions></ERRMSG>")
        Dim strErr As String = Nothing
        objMsg.FuncGetXMLString(strReply, Nothing, Nothing, strErr)
        Assert.DoesNotContain("'", strErr)
        Assert.DoesNotContain(vbLf, strErr)
        Dim xDoc As New Xml.XmlDocument
        xDoc.LoadXml(strErr.ToUpper)
        Assert.Equal(1, xDoc.SelectSingleNode("ERRMSG").SelectNodes("BREXCEPTIONS").Count)
        xDoc.LoadXml(strErr)
        Assert.Equal("Customer's limit" & vbLf & "exceeded", xDoc.GetElementsByTagName("MSGVALUE")(0).InnerText)
    End Sub

    <Fact>
    Public Sub NumericValueOfBlankAndOtherText()
        Dim txt As New TTtext.FRW.TTtext
        Assert.Equal(0.0, txt.NumericValue)
        txt.Text = "1,234.50"
        Assert.Equal(1234.5, txt.NumericValue)
        txt.Text = "abc"
        Assert.Equal(0.0, txt.NumericValue)
    End Sub

    ' The signed-in user (job role ADMIN) holds LON19 but not LON99: the page shows the refusal.
    <Fact>
    Public Sub PageRefusesAMenuTheUserLacks()
        Dim b As New Browser
        Assert.DoesNotContain("You have no rights", b.Get(cSecuredLoan).Html)
        Dim p As WebPage = b.Get(cSecuredLoan.Replace("LON19", "LON99"))
        Assert.Contains("FnDispMsg('<ERRMSG><Validations><MSGVALUE>You have no rights on the menu LON99</MSGVALUE>", p.Html)
        ' the OM hidden button stops there too, as the toolbar does
        Assert.Contains("fnOnProcessEnd();", p.Post("btnHidden", "").Html)
    End Sub

    ' Close (BtnClose) follows the screen's top menu: the secured loan menu has no parent, so itself.
    <Fact>
    Public Sub CloseLeadsToTheTopMenu()
        Dim p As WebPage = New Browser().Get(cSecuredLoan).Post("BtnClose", "")
        Assert.Contains("FnLinkUp('/UL_SecuredLoan_Add.aspx?ACR=NMVDFCARGHUEPL&MID=LON19&SCR=SCR19&MPT=Loans/SecuredLoan')", p.Html)
    End Sub

    <Fact>
    Public Sub GetItOpensTheScreenOfAKnownAcronymOnly()
        Dim b As New Browser
        Dim p As WebPage = b.Get(cSecuredLoan)
        Assert.Contains("/UL_SecuredLoan_Add.aspx", p.Post("txtGetIt", "zzz", "btnGetIt", "").Url)
        p = b.Get(cSecuredLoan).Post("txtGetIt", "apo", "btnGetIt", "")
        Assert.Contains("/UL_AcctPayOutsDetl_Add.aspx?ACR=NMVDFCARGHUEPL&MID=LON01&SCR=SCR01&MPT=Loans/AcctPayOutsDetl", p.Url)
    End Sub
End Class
