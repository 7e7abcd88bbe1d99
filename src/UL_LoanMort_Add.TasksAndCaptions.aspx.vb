' Builds the client-side startup scripts and caption text for the loan mortgage add page. Toolbar
' state, focus, task scripts and report pop-ups are each wrapped in a script tag and registered as
' startup scripts under fixed keys, so only the first registration under a given key in a request
' is emitted. Captions are filled into labels from an XML caption document and resource lookups,
' and ProcAsgnCaptn writes values back into that same XML. ProcChildMenu turns a set of menu
' tables into nested XML for the Xml2 control.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Data
Imports System.Xml
Imports System.Security.Cryptography

Partial Public Class UL_LoanMort_Add
    Inherits System.Web.UI.Page


#Region " OM SPECIFIC CODE "

    ''' <summary>
    ''' Picks the screen type from ViewState "ScrType" when set; otherwise it is "Y" if the page has
    ''' a child page and "N" if not. The value goes into a hidden field so the client and later
    ''' postbacks can read it, and it is passed to both objTB.Build and objTB.fnChangeTBBtn.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()

        Try
            Dim StrTBScript As String
            Dim strScrTyp As String

            ' VB compares Nothing as an empty string here, so a stored empty value falls through
            ' to the child-page default just like a missing one.
            If ViewState("ScrType") <> Nothing Then
                strScrTyp = CStr(ViewState("ScrType"))
            Else
                If blnHasChildPage Then
                    strScrTyp = "Y"
                Else
                    strScrTyp = "N"
                End If
            End If
            HdnScrType.Value = Trim(strScrTyp)
            StrTBScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrTyp) _
                        & "');objTB.fnChangeTBBtn('" & Trim(strScrTyp) & "');</SCRIPT>"
            Page.RegisterStartupScript("ChangeToPreTBAction", StrTBScript)

        Catch
            ' A bare Throw rethrows the original exception with its stack trace, so this Try adds
            ' no handling of its own; the same pattern recurs in every method below.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' ctrl must be the client id of an element on the rendered page. The script focuses that
    ''' element only while it is not disabled. Because the key "focus" is fixed, only the first
    ''' SetFocus call in a request takes effect.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)

        Try
            Dim StrFocusScript As String

            StrFocusScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"

            Page.RegisterStartupScript("focus", StrFocusScript)

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' strTaskGroup is raw JavaScript that is placed inside a script tag as is. Two separate keys
    ''' let a default task from IsFromPB and a regular task both be emitted in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)

        Try
            Dim StrOMScript As String

            StrOMScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"

            If Not (IsFromPB) Then
                Page.RegisterStartupScript("OMTask", StrOMScript)
            Else
                Page.RegisterStartupScript("DefaultOMTask", StrOMScript)
            End If

        Catch
            Throw

        End Try

    End Sub
    ''' <summary>
    ''' Blanks the seven control-setting columns in every TBLOMTASK row but keeps the rows and all
    ''' other columns. The table and each of these columns must exist, or the indexer throws.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)

        Try
            Dim IntOMTsk As Integer
            Dim dRow As DataRow

            For IntOMTsk = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dRow = dsFlds.Tables("TBLOMTASK").Rows(IntOMTsk)
                dRow("CTLID") = ""
                dRow("ENABLE") = ""
                dRow("VISIBLE") = ""
                dRow("READONLY") = ""
                dRow("ROWHIDE") = ""
                dRow("CLEARCTL") = ""
                dRow("FOCUSTOCTRL") = ""
            Next

        Catch
            Throw

        End Try

    End Sub
    ''' <summary>
    ''' Each row's Name is expected to be the menu id, one separator character, then the control
    ''' name. Mid starting at length + 2 strips that prefix; for example, menu id "M01" and Name
    ''' "M01_BrID" give "BrID". The first PageCtlCaption next to the matching PageCtlName then takes
    ''' the row's Value. Rows with no matching node are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)

        Try
            Dim IntOMCap As Integer
            Dim strMenuId As String
            Dim xmlNdLst As XmlNodeList
            Dim xmlNode As XmlNode
            Dim strFilter As String

            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            For IntOMCap = 0 To DView.Count - 1
                strFilter = "DETAIL/Table[PageCtlName='" & _
                            Mid(DView(IntOMCap)("Name"), strMenuId.Length + 2) & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strFilter)
                If Not IsNothing(xmlNode) Then
                    xmlNdLst = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdLst.Count > 0 Then
                        xmlNdLst.Item(0).InnerText = DView(IntOMCap)("Value")
                    End If
                End If
            Next


        Catch
            Throw

        End Try

    End Sub
    ''' <summary>
    ''' Builds a menu XML tree from the tables returned by FnGetChildMnuDetl and shows it in Xml2.
    ''' If no menu should be shown, Xml2 is hidden.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String) 'For TrtmntType Menu
        'Adp To Child Menu
        Try


            Dim DtSet As New DataSet
            Dim i, m As Integer
            Dim strRel As DataRelation
            Dim strmenuId As String
            Dim strChildMenuCount As String
            Dim xmlDoc As New XmlDocument

            ' A MID value in the query string takes priority over the one kept in the hidden
            ' query-string field.
            If Request.QueryString("MID") <> "" Then
                strmenuId = Request.QueryString("MID")
            Else
                strmenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If
            Dim dtNow As DateTime = Now
            ' The first argument joins the user id, the screen value, today's formatted date, two
            ' spaces and the time of day.
            DtSet = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, StrToolTxt, Session("evUsrId"), strmenuId, Session("evJobRole"))
            DtSet.DataSetName = "menubars"

            If DtSet.Tables.Count > 0 Then
                DtSet.Tables(0).TableName = "menus"
                'UAT-1347
                If DtSet.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If DtSet.Tables.Count > 1 Then 'for out of lending and web policy
                If DtSet.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                DtSet.Tables(1).TableName = "items"
                ' Links table 0 to table 1 through their first columns, with constraints. Adding
                ' the relation therefore throws if the parent column holds duplicate values.
                strRel = New DataRelation("items", DtSet.Tables(0).Columns(0), DtSet.Tables(1).Columns(0), True)
                DtSet.Relations.Add(strRel)
                strRel.Nested = True
            End If
            ' Renames tables 1..n to items1, items2 and so on. Each table is chained to the next
            ' one through column 1 of the parent and column 0 of the child, and Nested makes
            ' GetXml write each child inside its parent.
            For i = 1 To DtSet.Tables.Count - 1
                DtSet.Tables(i).TableName = "items" + CStr(i)
                If i + 1 <= DtSet.Tables.Count - 1 Then
                    strRel = New DataRelation("items" + CStr(i), DtSet.Tables(i).Columns(1), DtSet.Tables(i + 1).Columns(0), True)
                    DtSet.Relations.Add(strRel)
                    strRel.Nested = True
                End If
            Next

            strChildMenuCount = DtSet.GetXml()

            ' Collapses the numbered tags so every level uses the element name "items". For
            ' example, with three tables, <items1> and <items2> both become <items>.
            If DtSet.Tables.Count > 1 Then
                For m = 1 To DtSet.Tables.Count - 1
                    strChildMenuCount = Replace(strChildMenuCount, "<items" + CStr(m) + ">", "<items>")
                    strChildMenuCount = Replace(strChildMenuCount, "</items" + CStr(m) + ">", "</items>")
                Next
            End If

            ' When there are no tables, Xml2 is left unchanged.
            If DtSet.Tables.Count > 0 Then
                xmlDoc.LoadXml(strChildMenuCount)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If


        Catch
            Throw

        End Try


    End Sub

    ''' <summary>
    ''' Backslashes are doubled so the path survives inside a single-quoted JavaScript string; for
    ''' example, C:\r\a.pdf becomes C:\\r\\a.pdf. The window name "OpenReport" means each new report
    ''' reuses the same browser window.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)

        Try
            Dim StrReportScript As String

            StrReportPath = StrReportPath.Replace("\", "\\")
            StrReportScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            Page.RegisterStartupScript("OpenReport", StrReportScript)

        Catch
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' Each label gets the result of FnAsgnCaptn, given the caption XML, an English default, the
    ''' control key and the resource read under the page id plus "_" plus that key.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim strCaption As String
        Dim strPageid As String

        Try
            strPageid = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

            strCaption = FnAsgnCaptn(xmlDoc, "", "PGCaption", objTdll.FNReadResource(strPageid & "_PGCaption", strlang, "CAPTION"))
            ' The page caption has no English default, so an empty result falls back to the
            ' product name for the page id.
            If strCaption = "" Then
                LTXTPGCaption.Text = ObjDAL.FnGetPrdName(strPageid)
            Else
                LTXTPGCaption.Text = strCaption
            End If

            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strPageid & "_BrID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strPageid & "_PrdID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strPageid & "_AcctID", strlang, "CAPTION"))

            LCBOMortBy.Text = FnAsgnCaptn(xmlDoc, "Mortgage By", "MortBy", objTdll.FNReadResource(strPageid & "_MortBy", strlang, "CAPTION"))
            LTTDDODeedDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Dt of dep of title Deeds", "DoDeedDt", objTdll.FNReadResource(strPageid & "_DoDeedDt", strlang, "CAPTION"))
            LTTDDOMDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Mortgage", "DOMDt", objTdll.FNReadResource(strPageid & "_DOMDt", strlang, "CAPTION"))
            LTTDDOMDt1_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Further MortgageI", "DOMDt1", objTdll.FNReadResource(strPageid & "_DOMDt1", strlang, "CAPTION"))
            LTTDDOMDt2_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Further MortgageII", "DOMDt2", objTdll.FNReadResource(strPageid & "_DOMDt2", strlang, "CAPTION"))
            LTTDDOMDt3_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Further MortgageIII", "DOMDt3", objTdll.FNReadResource(strPageid & "_DOMDt3", strlang, "CAPTION"))
            LTTDEcumFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Encumberance certificate previously obtained From", "EcumFrmDt", objTdll.FNReadResource(strPageid & "_EcumFrmDt", strlang, "CAPTION"))
            LTTDEcumToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Encumberance certificate previously obtained TO", "EcumToDt", objTdll.FNReadResource(strPageid & "_EcumToDt", strlang, "CAPTION"))
            LTTDFurEcumFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Further Encumberance Certificate obtained From", "FurEcumFrmDt", objTdll.FNReadResource(strPageid & "_FurEcumFrmDt", strlang, "CAPTION"))
            LTTDFurEcumToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Further Encumberance Certificate obtained TO", "FurEcumToDt", objTdll.FNReadResource(strPageid & "_FurEcumToDt", strlang, "CAPTION"))


            LTXTDocType.Text = FnAsgnCaptn(xmlDoc, "Document type", "DocType", objTdll.FNReadResource(strPageid & "_DocType", strlang, "CAPTION"))
            LTTNDocNum.Text = FnAsgnCaptn(xmlDoc, "Document number Conferring Right To Borrower", "DocNum", objTdll.FNReadResource(strPageid & "_DocNum", strlang, "CAPTION"))
            LTTDDOCDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Document Date Conferring Right To Borrower", "DOCDt", objTdll.FNReadResource(strPageid & "_DOCDt", strlang, "CAPTION"))
            LTXTSubReg.Text = FnAsgnCaptn(xmlDoc, "Sub Registrar", "SubReg", objTdll.FNReadResource(strPageid & "_SubReg", strlang, "CAPTION"))
            LTXTTaluka.Text = FnAsgnCaptn(xmlDoc, "Taluka", "Taluka", objTdll.FNReadResource(strPageid & "_Taluka", strlang, "CAPTION"))
            LTXTDistrict.Text = FnAsgnCaptn(xmlDoc, "District", "District", objTdll.FNReadResource(strPageid & "_District", strlang, "CAPTION"))
            LTXTPincode.Text = FnAsgnCaptn(xmlDoc, "Pincode", "Pincode", objTdll.FNReadResource(strPageid & "_Pincode", strlang, "CAPTION"))

        Catch
            Throw

        End Try

    End Sub

#End Region
End Class
