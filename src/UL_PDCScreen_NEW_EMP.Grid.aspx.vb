' Fills company dropdown lists inside the rows of datagrid1 from the stored procedure
' sam_sgetcmpid, and keeps each row's selection in step with the grid data. CreateDataSource runs
' on the grid's Load and puts the company rows in the page field ds1. ItemDataBound binds each
' row's LBLChequesubmission list to that view, and PreRender then selects in each list the value
' shown in the row's fourth cell. The add button either goes to a message page or rebuilds the
' grid from XML held in dsFlds.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTDataAccess.FRW.TTDataAccess
Imports System.Data.SqlClient
Imports System.Web.HttpContext
Imports TTDateWeb.DateConverter
Imports OM_LOANS

Partial Public Class UL_PDCScreen_NEW_EMP
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Set by CreateDataSource during the grid's Load and read by ItemDataBound, so binding done
    ''' after Load sees the company rows.
    ''' </summary>
    Protected ds1 As DataView
    Dim objTxn As New TTDataAccess.FRW.TTDataAccess.DAComCon
    Dim objBbkConfig As New WELNONOFRW.FRW.CBS_Config.CBS_Config

    Protected WithEvents BtnAddToGrd As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' The local objTxn, objBbkConfig and ds1 hide the page fields of the same names, so this
    ''' handler leaves the field ds1 untouched. The procedure is called once per grid row: with five
    ''' rows, the same company list is fetched five times.
    ''' </summary>
    Protected Sub datagrid1_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datagrid1.SelectedIndexChanged
        Dim purpose As String
        Dim objTxn As TTDataAccess.FRW.TTDataAccess.DAComCon
        objTxn = New TTDataAccess.FRW.TTDataAccess.DAComCon
        Dim objBbkConfig As WELNONOFRW.FRW.CBS_Config.CBS_Config
        objBbkConfig = New WELNONOFRW.FRW.CBS_Config.CBS_Config
        Dim objpartypers As DropDownList
        objpartypers = New DropDownList
        Dim ds1 As DataSet
        ds1 = New DataSet
        Dim UNQID As String
        UNQID = Session("UNQID")
        Dim constr As String
        constr = objBbkConfig.GetCnStr
        ' A connection is opened under the session's UNQID key before any procedure call that uses
        ' that key.
        Call objTxn.FuncCreateConnection(UNQID, constr)
        Dim rowCount As Integer
        Dim collectionval, collectionpar As Collection
        collectionval = New Microsoft.VisualBasic.Collection
        collectionpar = New Microsoft.VisualBasic.Collection
        For rowCount = 0 To datagrid1.Items.Count - 1
            collectionval = New Microsoft.VisualBasic.Collection
            collectionpar = New Microsoft.VisualBasic.Collection
            collectionval.Add(purpose)
            collectionpar.Add("@p_purpose")
            ds1 = New DataSet
            With objTxn
                ds1 = .FuncSPRtnDS(UNQID, "sam_sgetcmpid")

            End With
            Dim rowCount2 As Integer
            ' When the procedure returns no table or no rows, the row's Dropdownlist3 keeps its
            ' old items, because it is cleared only when rows exist.
            If ds1.Tables.Count <> 0 Then
                If ds1.Tables(0).Rows.Count > 0 Then
                    CType(Me.datagrid1.Items(rowCount).Cells(9).FindControl("Dropdownlist3"), System.Web.UI.WebControls.DropDownList).Items.Clear()
                    For rowCount2 = 0 To ds1.Tables(0).Rows.Count - 1
                        ' Each row's list is cleared first, then filled with company names as
                        ' text and company ids as values.
                        CType(Me.datagrid1.Items(rowCount).Cells(9).FindControl("Dropdownlist3"), System.Web.UI.WebControls.DropDownList).Items.Add(New ListItem(ds1.Tables(0).Rows(rowCount2).Item("cmpname").ToString(), ds1.Tables(0).Rows(rowCount2).Item("CmpId").ToString()))
                    Next
                End If
            End If

            ds1 = Nothing
            collectionval = Nothing
            collectionpar = Nothing
        Next
    End Sub

    Protected Sub datagrid1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles datagrid1.Load
        CreateDataSource()
    End Sub


    Protected Sub datagrid1_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles datagrid1.ItemCreated
    End Sub
    Public Function CreateDataSource() As System.Collections.ICollection


        Dim purpose As String
        Dim collectionq, collectionparq As Collection
        collectionq = New Microsoft.VisualBasic.Collection
        collectionparq = New Microsoft.VisualBasic.Collection
        collectionq = New Microsoft.VisualBasic.Collection
        collectionparq = New Microsoft.VisualBasic.Collection
        collectionq.Add(purpose)
        collectionparq.Add("@p_purpose")

        Dim ds As DataSet
        ds = New DataSet
        Dim UNQID As String
        UNQID = Session("UNQID")
        Dim constr As String
        constr = objBbkConfig.GetCnStr
        Call objTxn.FuncCreateConnection(UNQID, constr)
        With objTxn
            ds = .FuncSPRtnDS(UNQID, "sam_sgetcmpid")

        End With
        ' The view wraps the first returned table and is kept in the page field for ItemDataBound.
        ds1 = New DataView(ds.Tables(0))

    End Function
    Protected Sub datagrid1_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles datagrid1.ItemDataBound
        Dim LBLChequesubmission As DropDownList
        LBLChequesubmission = e.Item.FindControl("LBLChequesubmission")
        If LBLChequesubmission Is Nothing Then
            Exit Sub
        End If
        ' Lists that already have a DataSource are skipped, so each list instance is bound at most
        ' once.
        If LBLChequesubmission.DataSource Is Nothing Then
            LBLChequesubmission.Items.Clear()
            LBLChequesubmission.DataSource = ds1
            LBLChequesubmission.DataValueField = "CmpId"
            LBLChequesubmission.DataTextField = "Cmpname"
            LBLChequesubmission.DataBind()
        End If

    End Sub
    Private Sub BtnAddToGrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddToGrd.Click
        ' Nothing on the page runs while blnStopPageActions is set.
        If blnStopPageActions Then Exit Sub
        Dim dsGrid As New System.Data.DataSet
        btnHidden.Attributes.Add("OnClick", "fnOnProcessStart();")
        Dim sRtnVal As String
        sRtnVal = FnUIEventRtnFuncs("BtnAddToGrd", "OnClick")

        ' A return of "-1" from FnUIEventRtnFuncs rebuilds the grid. Any other value marks the
        ' event in ViewState, shows ToolTxt's text through the message page and looks up the task
        ' group.
        If sRtnVal <> "-1" Then
            ViewState("IsFromEvent") = "True#BTNAddToGrid"
            FnShowMsgPage(ToolTxt.Value.Trim, False)
            FnGetOMTaskGroup(dsFlds)
        Else
            ' The grid XML comes from column DataGrid1 of the first TBLCONTROL row. It is copied
            ' into btnHidden's value for the client before binding, and binding raises
            ' ItemDataBound for each row.
            dsGrid = objTdll.FnXMLToDS(dsFlds.Tables("TBLCONTROL").Rows(0)("DataGrid1"), "")
            btnHidden.Value = dsGrid.GetXml
            datagrid1.DataSource = dsGrid
            datagrid1.DataBind()
        End If


    End Sub
    Protected Sub companyid(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    Private Sub datagrid1_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles datagrid1.PreRender
        Dim i As DataGridItem

        For Each i In datagrid1.Items
            ' The fourth cell's text must match a CmpId in that row's list, because setting
            ' SelectedValue to a value that is not among the items throws.
            CType(i.FindControl("LBLChequesubmission"), DropDownList).SelectedValue = i.Cells(3).Text
        Next
    End Sub

End Class
