' Builds and shows the child-menu tree for the risk-assessment page, and opens report windows in
' the browser. ProcChildMenu gets the menu rows as a DataSet from ObjOmMgr, nests its tables
' through DataRelations, and turns them into XML with one uniform "items" tag. That XML is bound
' to the Xml2 control. The menu id comes from the query string "MID" or, failing that, from the
' values packed into HdnPageQryStrVal.
#Region "Imports"
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Configuration.ConfigurationManager
Imports System.Xml
Imports TTUtils.CommonUtilities
Imports TTUtils
Imports System.Web.UI.HtmlControls
Imports OM
Imports OM.FileUploadPathManager

#End Region
Partial Public Class UL_RiskAssessment
    Inherits System.Web.UI.Page
#Region "Global Variables"
#End Region

    ''' -------------------------------------------------------------------------------------------
    ''' Description :   To Get the Child Menus Of The Selected Menu
    ''' -------------------------------------------------------------------------------------------
    ''' <param name="StrToolTxt"></param>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim ObjDtSet As New DataSet
            Dim IntLoopCnt As Integer
            Dim StrCurMnuId As String
            Dim ObjMnuXMLDoc As New XmlDocument
            Dim ObjRel As DataRelation
            ' A non-empty "MID" query-string value takes precedence; otherwise the id is read back
            ' from the hidden field.
            If Not Request.QueryString("MID") = "" Then
                StrCurMnuId = Request.QueryString("MID")
            Else
                StrCurMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If

            ' The first argument joins the user id, the SCR value, the formatted current date, two
            ' spaces and the time of day into one string.
            ObjDtSet = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(Now.Date, Global_asax.DateFormat) _
            + "  " + Now.TimeOfDay.ToString, StrToolTxt, Session("evUsrId"), StrCurMnuId, Session("evJobRole"))

            ObjDtSet.DataSetName = "menubars"
            If ObjDtSet.Tables.Count > 0 Then
                ObjDtSet.Tables(0).TableName = "menus"
                ' A first column named "Exit" is a stop signal: the menu is hidden and nothing is
                ' bound.
                If ObjDtSet.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If ObjDtSet.Tables.Count > 1 Then
                ' An empty second table means there are no child items, so the menu is hidden.
                If ObjDtSet.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    ObjDtSet.Tables(1).TableName = "items"
                    ' The constraint-creating relation links the first columns of tables 0 and 1.
                    ' Nested makes GetXml write the item rows inside their menu element.
                    ObjRel = New DataRelation("items", ObjDtSet.Tables(0).Columns(0), ObjDtSet.Tables(1).Columns(0), True)
                    ObjDtSet.Relations.Add(ObjRel)
                    ObjRel.Nested = True
                End If
            End If
            Dim IntTblCnt As Integer
            Dim StrRetXml As String
            IntTblCnt = ObjDtSet.Tables.Count - 1
            ' Each table i is chained to table i+1 through its second column. With 4 tables,
            ' relations items1 (1→2) and items2 (2→3) are added, and the last table gets none.
            For IntLoopCnt = 1 To IntTblCnt Step 1
                ObjDtSet.Tables(IntLoopCnt).TableName = "items" & IntLoopCnt
                If IntLoopCnt + 1 <= ObjDtSet.Tables.Count - 1 Then
                    ObjRel = New DataRelation("items" & IntLoopCnt, ObjDtSet.Tables(IntLoopCnt).Columns(1), ObjDtSet.Tables(IntLoopCnt + 1).Columns(0), True)
                    ObjDtSet.Relations.Add(ObjRel)
                    ObjRel.Nested = True
                End If
            Next
            StrRetXml = ObjDtSet.GetXml
            If ObjDtSet.Tables.Count > 1 Then
                IntTblCnt = ObjDtSet.Tables.Count - 1
                For intLoopCnt = 1 To IntTblCnt
                    ' The numbered tags are collapsed so every level uses <items>. For example,
                    ' <items2> and </items2> become <items> and </items>.
                    StrRetXml = Replace(StrRetXml, "<items" & intLoopCnt & ">", "<items>")
                    StrRetXml = Replace(StrRetXml, "</items" & intLoopCnt & ">", "</items>")
                Next
            End If
            If ObjDtSet.Tables.Count > 0 Then
                ObjMnuXMLDoc.LoadXml(StrRetXml)
                Xml2.Document = ObjMnuXMLDoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub
    ''' -------------------------------------------------------------------------------------------
    ''' Description :   To Generate a Report
    ''' -------------------------------------------------------------------------------------------
    ''' <param name="StrReportPath"></param>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim StrScript As String
            ' Backslashes are doubled so that a file path survives inside the single-quoted
            ' JavaScript string.
            StrReportPath = StrReportPath.Replace("\", "\\")
            StrScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            ' The script is registered under the key "OpenReport", so only the first registration
            ' with that key in a request is emitted.
            RegisterStartupScript("OpenReport", StrScript)
        Catch
            Throw
        End Try
    End Sub


#Region "<Put the Legends Information retrieved from DB>"
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String
            ' Unlike ProcChildMenu, this reads the menu id only from the hidden field and not from
            ' the query string.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

        Catch
            Throw
        End Try
    End Sub
#End Region


End Class
