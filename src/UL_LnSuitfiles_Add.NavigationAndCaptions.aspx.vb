' Builds the page's child menu, opens reports and fills its captions. ProcChildMenu fetches menu
' rows as a multi-table DataSet, links each table to the next with nested relations, flattens the
' level-specific element names to "items" and binds the resulting XML to Xml2. ProcGenerateRpt
' registers a startup script that opens a report path in a popup window. ProcAsgnValToCaptn reads
' the menu id from the hidden query-string field and fills the caption literals from the XML
' document and resource lookups.
#Region "Imports "
Imports System.Data
Imports System.Xml
Imports System.Math
Imports System.IO
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTUIHLPR = WELNONOUIHELPER
Imports TTSesHWC = TTSessionHWC
Imports TTCacheHWC = TTCacheHWC
Imports TTDAL = WELNONOFRW.FRW.TTDAL
Imports TTDAC = WELNONOFRW.FRW.TTDataAccess
Imports TTDev = WELNONOFRW.FRW.TTDeveloper
Imports TTCtrlLst = WELNONOFRW.FRW.TTControls.ControlLists
#End Region
Partial Public Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page

#Region "Page level Variables"
#End Region

#Region "Private Procedures/Functions"

    'Method for Forming the ChildMenu Nodes
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim ODSGetChildren As DataSet = New DataSet
            Dim strChildXML As String
            Dim xmlDoc As XmlDocument = New XmlDocument
            Dim rel As DataRelation
            Dim strMenuId As String
            Dim TmStmp As String
            Dim BCnt, FCnt As Integer

            ' The menu id comes from the live query string first and falls back to the value kept
            ' in the hidden field across postbacks.
            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If
            Dim dtNow As DateTime = Now
            ' The key joins the session user id, the SCR hidden value, the formatted date, two
            ' spaces and the time of day, so each call passes a fresh string.
            TmStmp = Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString
            'pass type,date properties to gets the corresponding child menu details
            ODSGetChildren = ObjOmMgr.FnGetChildMnuDetl(TmStmp, StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))
            ODSGetChildren.DataSetName = "menubars"
            If ODSGetChildren.Tables.Count > 0 Then
                ODSGetChildren.Tables(0).TableName = "menus"
                ' A first column named "Exit" signals that there is no menu to show, so the
                ' control is hidden and nothing is bound.
                If ODSGetChildren.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If ODSGetChildren.Tables.Count > 1 Then
                If ODSGetChildren.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                ODSGetChildren.Tables(1).TableName = "items"
                ' Passing True creates constraints, so column 0 of the menus table must hold
                ' unique values and every items row must match one, otherwise Add throws and the
                ' Catch rethrows.
                rel = New DataRelation("items", ODSGetChildren.Tables(0).Columns(0), ODSGetChildren.Tables(1).Columns(0), True)
                ODSGetChildren.Relations.Add(rel)
                ' Nested makes GetXml write each child row inside its parent's element instead of
                ' as a sibling list.
                rel.Nested = True
            End If

            FCnt = ODSGetChildren.Tables.Count - 1
            ' For three tables the loop renames tables 1 and 2 to items1 and items2 and links
            ' items1 column 1 to items2 column 0; the last table gets no relation.
            For BCnt = 1 To FCnt
                ODSGetChildren.Tables(BCnt).TableName = "items" & BCnt
                If BCnt + 1 <= ODSGetChildren.Tables.Count - 1 Then
                    rel = New DataRelation("items" & BCnt, ODSGetChildren.Tables(BCnt).Columns(1), ODSGetChildren.Tables(BCnt + 1).Columns(0), True)
                    ODSGetChildren.Relations.Add(rel)
                    rel.Nested = True
                End If
            Next

            strChildXML = ODSGetChildren.GetXml

            If ODSGetChildren.Tables.Count > 1 Then
                FCnt = ODSGetChildren.Tables.Count - 1
                For BCnt = 1 To FCnt
                    ' Each level was given a distinct table name so relations could be built, and
                    ' here every level is turned back into the same "items" element, e.g. <items2>
                    ' becomes <items>.
                    strChildXML = Replace(strChildXML, "<items" & BCnt & ">", "<items>")
                    strChildXML = Replace(strChildXML, "</items" & BCnt & ">", "</items>")
                Next
            End If

            'load the xml
            If ODSGetChildren.Tables.Count > 0 Then
                xmlDoc.LoadXml(strChildXML)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub

    'Method for generating the report
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            'here we pass the report path
            Dim strscript As String

            ' Backslashes are doubled so the JavaScript string literal keeps them as single
            ' backslashes in the opened path.
            StrReportPath = StrReportPath.Replace("\", "\\")
            strscript = "<script language='javascript'>window.open('" + StrReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            ' The key "OpenReport" means only one such script is emitted per request.
            RegisterStartupScript("OpenReport", strscript)
        Catch
            Throw
        End Try
    End Sub

    'Method for assigning the captions
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim strPGCaption, strMenuId As String
        Try
            ' Unlike ProcChildMenu, the menu id here comes only from the hidden field.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strPGCaption = FnAsgnCaptn(xmlDoc, "", "PGCaption", objTdll.FNReadResource(strMenuId + "_PGCaption", strlang, "CAPTION"))
            ' An empty page caption falls back to the product name looked up by menu id.
            If strPGCaption = "" Then
                LTXTPGCaption.Text = (ObjDAL.FnGetPrdName(strMenuId))
            Else
                LTXTPGCaption.Text = strPGCaption
            End If
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId + "_BrID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId + "_PrdID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId + "_AcctID", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Page Specific - Captions, Menu Display in XML Format, Help"

#End Region

End Class
