' The partial page class builds the child navigation menu for the payout account details add
' screen, opens a report in a popup window, and fills the screen's label captions. ProcChildMenu
' fetches menu tables for the current user, job role and menu id, nests them into one XML tree and
' binds it to Xml2, hiding Xml2 when there is nothing to show. ProcGenerateRpt registers a startup
' script that opens a given report path. ProcAsgnValToCaptn reads the menu id from the hidden
' query-string field and sets each caption through FnAsgnCaptn.
Imports System.Data
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Data.SqlClient
Imports OM_LoansDAL
Imports TTDataAccessLayer.dataaccess
Imports WELNONOFRW.FRW.LoadResXReader
Imports WELNONOFRW.FRW.TTDeveloper.StrManip

Partial Public Class UL_AcctPayOutsDetl_Add
    Inherits System.Web.UI.Page

#Region "Class Wide Variable Declarations"

#End Region

#Region "Procedures"


    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim ds As New DataSet
            Dim TblLoop As Integer
            Dim XmlData As String
            Dim xmlDoc As New XmlDocument
            Dim StrMnuId As String
            Dim rel As DataRelation
            Dim CalDRt As Date
            Dim CalTDy As TimeSpan
            Dim today As Date
            Dim TblCnt As Integer
            ' A missing MID compares equal to "" in Visual Basic, so both a missing and an empty
            ' MID fall back to the menu id kept in the hidden page query field.
            If Request.QueryString("MID") <> "" Then
                StrMnuId = Request.QueryString("MID")
            Else
                StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If
            today = Now()
            CalDRt = Now()
            ' Two separate Now calls are taken; CalTDy is only the time-of-day part, used to build
            ' the first argument below.
            CalTDy = CalDRt.TimeOfDay

            ' The first argument joins the user id, the SCR hidden value, the date formatted with
            ' Global_asax.DateFormat, two spaces and the time of day.
            ds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(today.Date, Global_asax.DateFormat) + "  " + CalTDy.ToString, StrToolTxt, Session("evUsrId"), StrMnuId, Session("evJobRole"))
            ' The DataSet and table names become XML element names: root menubars, top-level rows
            ' menus.
            ds.DataSetName = "menubars"
            If ds.Tables.Count > 0 Then
                ds.Tables(0).TableName = "menus"
                ' A first column named Exit means no menu for this user, so Xml2 is hidden and
                ' nothing is bound.
                If ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If ds.Tables.Count > 1 Then
                ' A second table with no rows also hides the menu.
                If ds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                ds.Tables(1).TableName = "items"
                ' Creating constraints requires the first column of menus to hold unique values.
                ' Nested makes GetXml write each items row inside its parent menu element.
                rel = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                ds.Relations.Add(rel)
                rel.Nested = True
            End If
            ' Tables 1 to n are renamed items1 to itemsN, replacing the "items" name set above.
            ' Each table's second column links to the next table's first column. With three
            ' tables, items1 column 1 links to items2 column 0, and items2 gets no child.
            TblCnt = ds.Tables.Count - 1
            For TblLoop = 1 To TblCnt
                ds.Tables(TblLoop).TableName = "items" & TblLoop
                If TblLoop + 1 <= ds.Tables.Count - 1 Then
                    rel = New DataRelation("items" & TblLoop, ds.Tables(TblLoop).Columns(1), ds.Tables(TblLoop + 1).Columns(0), True)
                    ds.Relations.Add(rel)
                    rel.Nested = True
                End If
            Next
            XmlData = ds.GetXml()
            If ds.Tables.Count > 1 Then
                TblCnt = ds.Tables.Count - 1
                For TblLoop = 1 To TblCnt
                    ' GetXml wrote numbered tags, so every level is renamed back to items. The
                    ' closing ">" stops "<items1>" from matching "<items10>".
                    XmlData = Replace(XmlData, "<items" & TblLoop & ">", "<items>")
                    XmlData = Replace(XmlData, "</items" & TblLoop & ">", "</items>")
                Next
            End If

            ' With no tables, Xml2 keeps whatever document and visibility it already had.
            If ds.Tables.Count > 0 Then
                xmlDoc.LoadXml(XmlData)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If

        Catch
            ' The exception is rethrown unchanged, and the stack trace is kept for the caller.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This procedure is used to generate the Report on the Screen  
    '''  </summary>
    ''' <param name="StrReportPath">The Report Name and the Path</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled so the path survives inside the JavaScript string literal,
            ' e.g. a\b becomes a\\b and the script reads a\b.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strScrOpenReport As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            ' The script is registered under the key OpenReport, so a second registration with the
            ' same key in one request is ignored.
            Page.RegisterStartupScript("OpenReport", strScrOpenReport)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String
            ' Unlike ProcChildMenu, the menu id here comes only from the hidden field, never from
            ' the query string.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            ' Each resource key is the menu id, an underscore and the caption key, read for
            ' strlang under CAPTION. Menu id M1 gives M1_BrID for the branch caption. The English
            ' text is passed as a second candidate value.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "PayOut Account Details", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LLBLAcctName.Text = FnAsgnCaptn(xmlDoc, "Account Name", "AcctName", objTdll.FNReadResource(strMenuId & "_AcctName", strlang, "CAPTION"))
            LTXTPayOutType.Text = FnAsgnCaptn(xmlDoc, "Payout Type", "PayOutType", objTdll.FNReadResource(strMenuId & "_PayOutType", strlang, "CAPTION"))
            LTTNSequenceNo.Text = FnAsgnCaptn(xmlDoc, "Sequence No", "SequenceNo", objTdll.FNReadResource(strMenuId & "_SequenceNo", strlang, "CAPTION"))
            LTXTPayOutBrID.Text = FnAsgnCaptn(xmlDoc, "PayOut Branch ID", "PayOutBrID", objTdll.FNReadResource(strMenuId & "_PayOutBrID", strlang, "CAPTION"))
            LLBLPayOutPrdID.Text = FnAsgnCaptn(xmlDoc, "PayOut Product ID", "PayOutPrdID", objTdll.FNReadResource(strMenuId & "_PayOutPrdID", strlang, "CAPTION"))
            LTXTPayOutAcctID.Text = FnAsgnCaptn(xmlDoc, "Payout Account ID", "PayOutAcctID", objTdll.FNReadResource(strMenuId & "_PayOutAcctID", strlang, "CAPTION"))
            LCHKExcessAmtCredit.Text = FnAsgnCaptn(xmlDoc, "Excess Amount Credit", "ExcessAmtCredit", objTdll.FNReadResource(strMenuId & "_ExcessAmtCredit", strlang, "CAPTION"))
            LTTNCreditPercentage.Text = FnAsgnCaptn(xmlDoc, "Credit Percentage", "CreditPercentage", objTdll.FNReadResource(strMenuId & "_CreditPercentage", strlang, "CAPTION"))
            LLBLPayoutAcctName.Text = FnAsgnCaptn(xmlDoc, "Account Name", "PayoutAcctName", objTdll.FNReadResource(strMenuId & "_PayoutAcctName", strlang, "CAPTION"))
            LBTNGrdValdn.Text = FnAsgnCaptn(xmlDoc, "GrdValdn", "GrdValdn", objTdll.FNReadResource(strMenuId & "_GrdValdn", strlang, "CAPTION"))
            LCHKRemove.Text = FnAsgnCaptn(xmlDoc, "Remove ", "Remove", objTdll.FNReadResource(strMenuId & "_Remove", strlang, "CAPTION"))
            LTXTDestMicrNo.Text = FnAsgnCaptn(xmlDoc, "Dest MICR No", "DestMicrNo", objTdll.FNReadResource(strMenuId & "_DestMicrNo", strlang, "CAPTION"))
            LTXTDestPrdID.Text = FnAsgnCaptn(xmlDoc, "Dest Product ID", "DestPrdID", objTdll.FNReadResource(strMenuId & "_DestPrdID", strlang, "CAPTION"))
            LTXTDestLdgrFolioNo.Text = FnAsgnCaptn(xmlDoc, "Dest Ledger Folio No", "DestLdgrFolioNo", objTdll.FNReadResource(strMenuId & "_DestLdgrFolioNo", strlang, "CAPTION"))
            LTXTDestAcctNo.Text = FnAsgnCaptn(xmlDoc, "Dest Acct ID", "DestAcctNo", objTdll.FNReadResource(strMenuId & "_DestAcctNo", strlang, "CAPTION"))
            LTXTDestAcctName.Text = FnAsgnCaptn(xmlDoc, "Dest Account Name", "DestAcctName", objTdll.FNReadResource(strMenuId & "_DestAcctName", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub


#End Region

End Class
