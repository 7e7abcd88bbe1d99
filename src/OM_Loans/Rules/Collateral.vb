Namespace OM_Loans

    ''' <summary>
    ''' The UI events of the collateral screen (UL_ColtRltDetls_Add). The security code names the kind
    ''' of collateral (lon_tseccode.colltype, db/screens_09.sql), and the task group TSK_&lt;kind&gt;
    ''' shows that kind's section; TSK_ShowALL shows them all while no kind is known. An existing
    ''' collateral (CHKCollExt) is picked by its ID from the collateral already kept.
    ''' </summary>
    Partial Public Class OM_CollDetl

        ' The section tables of a collateral, beside LON_tCollatDetl
        Private Shared ReadOnly StrSections() As String = {"LON_tCollatProp", "LON_tCollatAMDetl", "LON_tCollatPSDetl", "LON_tConsArtDetl", "LON_tStkTrdDetl", "LON_tFurnMchDetl"}

        ' Existing collateral on: its ID is entered and its kind comes with it; off: a new collateral
        Protected Sub UIEvent_CHKCollExt(ByVal m As OMMessage)
            If m.Fld("TBLCONTROL", "CollExt") = "Y" Then
                m.AddTask("TSK_COLLID_ENB")
                m.AddTask("TSK_SecType_DSB")
                m.TaskRow("TXTColl_ID", "Y", "Y", "N", "", "", "TXTColl_ID")
            Else
                m.SetFld("LON_tCollatDetl", "Coll_ID", "")
                m.AddTask("TSK_COLLID_DSB")
                m.AddTask("TSK_ShowALL")
                m.TaskRow("TXTColl_ID", "N", "Y", "Y", "", "Y", "")
            End If
        End Sub

        ' An existing collateral: the one kept under this ID, with its sections (the section rows of that ID first), into the screen
        Protected Sub UIEvent_TXTColl_ID(ByVal m As OMMessage)
            Dim strCollID As String = Trim(m.Fld("LON_tCollatDetl", "Coll_ID"))
            If strCollID = "" OrElse m.Fld("TBLCONTROL", "CollExt") <> "Y" Then Exit Sub
            Dim dt As DataTable = DbRows("SELECT * FROM lon_tcollatdetl WHERE coll_id = @p0 LIMIT 1", strCollID)
            If dt.Rows.Count = 0 Then
                m.AddMsg("Validations", "Collateral " & strCollID & " does not exist")
                Exit Sub
            End If
            Dim row As DataRow = dt.Rows(0)
            FnCopyRow(m, "LON_tCollatDetl", row)
            For Each strTable As String In StrSections
                Dim dtSec As DataTable = DbRows("SELECT * FROM """ & strTable.ToLower() & """ WHERE brid = @p0 AND prdid = @p1 AND acctid = @p2 ORDER BY coalesce(coll_id_" & strTable.ToLower() & ", '') = @p3 DESC LIMIT 1", row("brid") & "", row("prdid") & "", row("acctid") & "", strCollID)
                If dtSec.Rows.Count > 0 Then FnCopyRow(m, strTable, dtSec.Rows(0))
            Next
            FnSectionTask(m, row("colltype") & "")
            m.AddTask("TSK_SecType_DSB")
        End Sub

        ' The security code's description and kind of collateral
        Protected Sub UIEvent_TXTSecCode(ByVal m As OMMessage)
            Dim strCode As String = Trim(m.Fld("LON_tCollatDetl", "SecCode"))
            m.SetFld("LON_tCollatDetl", "DSecCode", "")
            m.SetFld("LON_tCollatDetl", "CollType", "")
            If strCode = "" Then
                m.AddTask("TSK_ShowALL")
                Exit Sub
            End If
            Dim dt As DataTable = DbRows("SELECT descr, colltype FROM lon_tseccode WHERE seccode = @p0", strCode)
            If dt.Rows.Count = 0 Then
                m.AddMsg("Validations", "Security code " & strCode & " does not exist")
                Exit Sub
            End If
            m.SetFld("LON_tCollatDetl", "DSecCode", dt.Rows(0)("descr"))
            m.SetFld("LON_tCollatDetl", "CollType", dt.Rows(0)("colltype"))
            FnSectionTask(m, dt.Rows(0)("colltype") & "")
        End Sub

        ' A new vehicle has had no owner before
        Protected Sub UIEvent_CBONew_or_Old(ByVal m As OMMessage)
            Dim blnNew As Boolean = m.Fld("LON_tCollatAMDetl", "New_or_Old") = "N"
            If blnNew Then m.SetFld("LON_tCollatAMDetl", "NoOfPrevOwners", 0)
            FnEnable(m, blnNew = False, "TTNNoOfPrevOwners")
        End Sub

        Protected Sub UIEvent_CHKIncomeEarned(ByVal m As OMMessage)
            FnFieldsFollow(m, "LON_tCollatProp", "IncomeEarned", New String() {"IncomePeriod", "Income"}, "CBOIncomePeriod", "TTCIncome")
        End Sub

        Protected Sub UIEvent_CHKRtOfRCBook(ByVal m As OMMessage)
            FnFieldsFollow(m, "LON_tCollatAMDetl", "RtOfRCBook", New String() {"RCBookNo"}, "TXTRCBookNo")
        End Sub

        Protected Sub UIEvent_CHKInsurReq(ByVal m As OMMessage)
            FnFieldsFollow(m, "LON_tCollatDetl", "InsurReq", New String() {"InsurNo", "Status", "InsurFrm", "InsurTo", "InsurAmt", "InsurPremAmt", "InsurCoName", "InsurDesc"},
                           "TXTInsurNo", "CBOStatus", "TTDInsurFrm", "TTDInsurTo", "TTCInsurAmt", "TTCInsurPremAmt", "TXTInsurCoName", "MULInsurDesc")
        End Sub

        ' The fields that go with a check box: open while it is checked, cleared and closed while not
        Private Shared Sub FnFieldsFollow(ByVal m As OMMessage, ByVal strTable As String, ByVal strCheck As String, ByVal strColumns() As String, ByVal ParamArray strCtls() As String)
            Dim blnOn As Boolean = m.Fld(strTable, strCheck) = "Y"
            If Not blnOn Then
                For Each strColumn As String In strColumns
                    m.SetFld(strTable, strColumn, Nothing)
                Next
            End If
            FnEnable(m, blnOn, strCtls)
        End Sub

        Private Shared Sub FnEnable(ByVal m As OMMessage, ByVal blnOn As Boolean, ByVal ParamArray strCtls() As String)
            For Each strCtl As String In strCtls
                m.TaskRow(strCtl, IIf(blnOn, "Y", "N"), "Y", IIf(blnOn, "N", "Y"), "", "", "")
            Next
        End Sub

        Private Shared Sub FnSectionTask(ByVal m As OMMessage, ByVal strCollType As String)
            m.AddTask(IIf(Trim(strCollType) = "", "TSK_ShowALL", "TSK_" & Trim(strCollType)))
        End Sub

        ' A stored row into a dataset table, the account's key left as the screen has it
        Private Shared Sub FnCopyRow(ByVal m As OMMessage, ByVal strTable As String, ByVal row As DataRow)
            For Each dc As DataColumn In row.Table.Columns
                If Array.IndexOf(New String() {"brid", "prdid", "acctid"}, dc.ColumnName) >= 0 Then Continue For
                m.SetFld(strTable, dc.ColumnName, row(dc))
            Next
        End Sub

    End Class

End Namespace
