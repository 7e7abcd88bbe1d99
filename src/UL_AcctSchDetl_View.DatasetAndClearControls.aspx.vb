' Moves the values of one account schedule detail screen between its web controls and the dataset
' dsFlds, and also clears, enables and focuses those controls. FnAssignToDataset writes control
' values into the first row of six tables. FnRetriveFromDs reads the same columns back into the
' same controls, so the two column lists must stay in step. Both methods first add an empty row to
' any table that has none, so every later Rows(0) access finds a row. The clear and enable methods
' act on the same controls in groups: key boxes, their find controls, value fields and action
' buttons.
Imports System
Imports System.ComponentModel.Design
Imports System.Data.SqlClient
Imports System.Math
Imports System.Security.Permissions
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports TTUtils
Imports Microsoft.VisualBasic


Partial Public Class UL_AcctSchDetl_View
    Inherits System.Web.UI.Page


#Region "Page Property Clear..."

    ''' <summary>
    ''' Returns Nothing in every case; its work is the side effect on dsFlds. Values go in as
    ''' control text, so typed columns depend on the DataRow converting that text. Any conversion
    ''' failure surfaces as an exception that the Catch rethrows.
    ''' </summary>
    Public Function FnAssignToDataset() As Object
        Try
            'Special condition for Header   
            Dim nrowAcctSchDetl As DataRow
            Dim nrowTblControl As DataRow
            Dim nrowLnaInstenT As DataRow
            Dim nrowLnaAcctBaln As DataRow
            Dim nrowTblControlDef As DataRow
            Dim nrowTblOMTask As DataRow
            ' A table with no rows gets a blank one here, so the With block below can write to
            ' Rows(0) instead of failing with an index error. A row is added only when the count
            ' is zero, so existing rows are overwritten in place rather than duplicated.
            If dsFlds.Tables("LON_tAcctSchDetl").Rows.Count <= 0 Then
                nrowAcctSchDetl = dsFlds.Tables("LON_tAcctSchDetl").NewRow
                dsFlds.Tables("LON_tAcctSchDetl").Rows.Add(nrowAcctSchDetl)
            End If

            With dsFlds.Tables("LON_tAcctSchDetl").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                ' Each key is stored twice: the D-prefixed display text and the key text box.
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DTXTPrdID.Text
                .Item("PrdID") = TXTPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text
                .Item("AcctID") = TXTAcctID.Text
                .Item("DRevID") = DTXTRevID.Text
                .Item("RevID") = TXTRevID.Text

                .Item("PurPose") = VLBPurPose.Text
                .Item("RevDate") = VLBRevDate.Text

                .Item("EffDate") = HDNEffDate.Value

                .Item("RevLnAmt") = VLBRevLnAmt.Text
                .Item("RevDays") = VLBRevDays.Text
                .Item("RevMonths") = VLBRevMonths.Text
                .Item("RevExpDate") = VLBRevExpDate.Text
                .Item("RevIntVariance") = VLBRevIntVariance.Text
                .Item("RevIntVarRate") = VLBRevIntVarRate.Text
                ' Remarks is stored in encoded form through objEncoder. FnRetriveFromDs decodes it
                ' with the matching Decode call, so changing only one side would save or show
                ' mismatched remarks.
                .Item("Remarks") = objEncoder.Encode(MULRemarks.Text)
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                nrowTblControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(nrowTblControl)
            End If

            ' TBLCONTROL holds screen values that live outside the detail table, including the
            ' hidden repayment and interest fields. FnRetriveFromDs restores each of these to the
            ' same control.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("AcctName") = VLBAcctName.Text
                .Item("ExtendAmt") = VLBExtendAmt.Text
                .Item("ExtendedDays") = VLBExtendedDays.Text
                .Item("ExtendedMonths") = VLBExtendedMonths.Text
                .Item("PreviousRevisedDate") = HDNPreviousRevisedDate.Value
                .Item("ROI") = HDNROI.Value

                .Item("RepayTemp") = HDNRepayTemp.Value
                .Item("RepaymentCalc") = HDNRepaymentCalc.Value
                .Item("RepaySch") = HDNRepaySch.Value
                .Item("BusnsDate") = HDNBusnsDate.Value
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("IntParam") = HDNIntParam.Value
                .Item("EFI") = VLBEFI.Text
                .Item("PrinRepayamt") = VLBPrinRepayamt.Text
                .Item("FirstmonInstAmt") = VLBFirstmonInstAmt.Text
                .Item("RestMonInstAmt") = VLBRestMonInstAmt.Text
            End With
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                nrowLnaInstenT = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(nrowLnaInstenT)
            End If

            ' These loan amount, tenure, date and interest variance fields have Rev-prefixed
            ' counterparts that are stored in LON_tAcctSchDetl above, so the two sets land in
            ' different tables.
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                .Item("LnAmt") = VLBLnAmt.Text
                .Item("TenureDays") = VLBTenureDays.Text
                .Item("TenureMonths") = VLBTenureMonths.Text
                .Item("OpeningDt") = VLBOpeningDt.Text
                .Item("ExpiryDt") = VLBExpiryDt.Text
                .Item("IntVariance") = VLBIntVariance.Text
                .Item("IntVarRate") = VLBIntVarRate.Text

            End With


            If dsFlds.Tables("LON_tAcctBaln").Rows.Count <= 0 Then
                nrowLnaAcctBaln = dsFlds.Tables("LON_tAcctBaln").NewRow
                dsFlds.Tables("LON_tAcctBaln").Rows.Add(nrowLnaAcctBaln)
            End If

            With dsFlds.Tables("LON_tAcctBaln").Rows(0)
                .Item("TotOS") = VLBTotOS.Text
            End With

            ' TBLCONTROLDEF carries just the HDU_PK_ID hidden value.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                nrowTblControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(nrowTblControlDef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
            End With

            ' TBLOMTASK receives no control values here; its row is only ensured before
            ' ProcClearOMTaskDS is given the whole dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                nrowTblOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(nrowTblOMTask)
            End If

            ProcClearOMTaskDS(dsFlds)

        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace, so the Try
            ' blocks in this file add no handling of their own.
            Throw
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Fills the controls from row 0 of the same tables that FnAssignToDataset writes, column for
    ''' column, and returns Nothing. It assumes dsFlds already holds those tables. A missing table
    ''' name makes Tables(...) return Nothing, and the Rows access then fails.
    ''' </summary>
    Public Function FnRetriveFromDs() As Object
        Try
            ' The four status texts come from FnRtnColValue rather than from a dataset table, and
            ' they are set before any table is touched.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            'Special condition for Header
            Dim nrowAcctSchDetl As DataRow
            Dim nrowTblControl As DataRow
            Dim nrowLnaInstenT As DataRow
            Dim nrowLnaAcctBaln As DataRow
            Dim nrowTblControlDef As DataRow
            Dim nrowTblOMTask As DataRow
            ' Adding a blank row before reading means an empty table yields blank controls instead
            ' of an index error. That blank row stays in dsFlds, so a later FnAssignToDataset
            ' finds a row and writes into it.
            If dsFlds.Tables("LON_tAcctSchDetl").Rows.Count <= 0 Then
                nrowAcctSchDetl = dsFlds.Tables("LON_tAcctSchDetl").NewRow
                dsFlds.Tables("LON_tAcctSchDetl").Rows.Add(nrowAcctSchDetl)
            End If
            With dsFlds.Tables("LON_tAcctSchDetl").Rows(0)

                ' Each column passes through FnChkDBNull with the type name "String" before it
                ' reaches a control, so the same conversion applies to every field, including
                ' dates and amounts.
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
                TXTPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                DTXTRevID.Text = FnChkDBNull(.Item("DRevID"), "String")
                TXTRevID.Text = FnChkDBNull(.Item("RevID"), "String")

                VLBPurPose.Text = FnChkDBNull(.Item("PurPose"), "String")
                VLBRevDate.Text = FnChkDBNull(.Item("RevDate"), "String")

                HDNEffDate.Value = FnChkDBNull(.Item("EffDate"), "String")

                VLBRevLnAmt.Text = FnChkDBNull(.Item("RevLnAmt"), "String")
                VLBRevDays.Text = FnChkDBNull(.Item("RevDays"), "String")
                VLBRevMonths.Text = FnChkDBNull(.Item("RevMonths"), "String")
                VLBRevExpDate.Text = FnChkDBNull(.Item("RevExpDate"), "String")
                VLBRevIntVariance.Text = FnChkDBNull(.Item("RevIntVariance"), "String")
                VLBRevIntVarRate.Text = FnChkDBNull(.Item("RevIntVarRate"), "String")
                ' Decode reverses the Encode applied in FnAssignToDataset; the value passes
                ' through FnChkDBNull first.
                MULRemarks.Text = objEncoder.Decode(FnChkDBNull(.Item("Remarks"), "String"))
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                nrowTblControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(nrowTblControl)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                VLBAcctName.Text = FnChkDBNull(.Item("AcctName"), "String")
                VLBExtendAmt.Text = FnChkDBNull(.Item("ExtendAmt"), "String")
                VLBExtendedDays.Text = FnChkDBNull(.Item("ExtendedDays"), "String")
                VLBExtendedMonths.Text = FnChkDBNull(.Item("ExtendedMonths"), "String")
                HDNPreviousRevisedDate.Value = FnChkDBNull(.Item("PreviousRevisedDate"), "String")
                HDNROI.Value = FnChkDBNull(.Item("ROI"), "String")

                HDNRepayTemp.Value = FnChkDBNull(.Item("RepayTemp"), "String")
                HDNRepaymentCalc.Value = FnChkDBNull(.Item("RepaymentCalc"), "String")
                HDNRepaySch.Value = FnChkDBNull(.Item("RepaySch"), "String")
                HDNBusnsDate.Value = FnChkDBNull(.Item("BusnsDate"), "String")
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
                HDNIntParam.Value = FnChkDBNull(.Item("IntParam"), "String")
                VLBEFI.Text = FnChkDBNull(.Item("EFI"), "String")
                VLBPrinRepayamt.Text = FnChkDBNull(.Item("PrinRepayamt"), "String")
                VLBFirstmonInstAmt.Text = FnChkDBNull(.Item("FirstmonInstAmt"), "String")
                VLBRestMonInstAmt.Text = FnChkDBNull(.Item("RestMonInstAmt"), "String")
            End With
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                nrowLnaInstenT = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(nrowLnaInstenT)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                VLBLnAmt.Text = FnChkDBNull(.Item("LnAmt"), "String")
                VLBTenureDays.Text = FnChkDBNull(.Item("TenureDays"), "String")
                VLBTenureMonths.Text = FnChkDBNull(.Item("TenureMonths"), "String")
                VLBOpeningDt.Text = FnChkDBNull(.Item("OpeningDt"), "String")
                VLBExpiryDt.Text = FnChkDBNull(.Item("ExpiryDt"), "String")


                VLBIntVariance.Text = FnChkDBNull(.Item("IntVariance"), "String")
                VLBIntVarRate.Text = FnChkDBNull(.Item("IntVarRate"), "String")

            End With

            If dsFlds.Tables("LON_tAcctBaln").Rows.Count <= 0 Then
                nrowLnaAcctBaln = dsFlds.Tables("LON_tAcctBaln").NewRow
                dsFlds.Tables("LON_tAcctBaln").Rows.Add(nrowLnaAcctBaln)
            End If
            With dsFlds.Tables("LON_tAcctBaln").Rows(0)
                VLBTotOS.Text = FnChkDBNull(.Item("TotOS"), "String")
            End With


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                nrowTblControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(nrowTblControlDef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                nrowTblOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(nrowTblOMTask)
            End If

            ' FnAssignToDataset hands the dataset to ProcClearOMTaskDS, whereas this path passes
            ' it to FnGetOMTaskGroup once the TBLOMTASK row exists.
            FnGetOMTaskGroup(dsFlds)


        Catch ex As Exception
            Throw

        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Has an empty Try body, so a call changes nothing and returns Nothing. The other ParentFrm
    ''' methods and FnEnableSubCtls in this file have the same shape.
    ''' </summary>
    Public Function FnClearParentFrmCtls() As Object
        Try
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Blanks every value field and hidden field that the dataset methods map. It leaves the key
    ''' boxes to FnClearKeyCtls and does not change dsFlds. A field added to the dataset mapping
    ''' needs a matching line here, or it keeps its old value.
    ''' </summary>
    Public Function FnClearCtls() As Object
        Try
            VLBAcctName.Text = ""
            VLBPurPose.Text = ""
            VLBRevDate.Text = ""
            HDNEffDate.Value = ""
            VLBLnAmt.Text = ""
            VLBTotOS.Text = ""
            VLBExtendAmt.Text = ""
            VLBRevLnAmt.Text = ""
            VLBTenureDays.Text = ""
            VLBTenureMonths.Text = ""
            VLBExtendedDays.Text = ""
            VLBExtendedMonths.Text = ""
            VLBRevDays.Text = ""
            VLBRevMonths.Text = ""
            VLBOpeningDt.Text = ""
            VLBExpiryDt.Text = ""
            VLBRevExpDate.Text = ""
            HDNPreviousRevisedDate.Value = ""
            HDNROI.Value = ""

            HDNRepayTemp.Value = ""
            HDNRepaymentCalc.Value = ""
            HDNRepaySch.Value = ""
            HDNBusnsDate.Value = ""
            HDNOprBrID.Value = ""
            HDNIntParam.Value = ""
            VLBEFI.Text = ""
            VLBPrinRepayamt.Text = ""
            VLBFirstmonInstAmt.Text = ""
            VLBRestMonInstAmt.Text = ""
            VLBIntVariance.Text = ""
            VLBIntVarRate.Text = ""
            VLBRevIntVariance.Text = ""
            VLBRevIntVarRate.Text = ""
            ' Remarks is reset through objEncoder.Decode, the same path FnRetriveFromDs uses to
            ' fill it, instead of by direct assignment.
            MULRemarks.Text = objEncoder.Decode("")
            HDN_HDU_PK_ID.Value = ""
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function


    Public Function FnClearParentFrmKeyCtls() As Object
        Try
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Clears all eight key text boxes, two for each of the four keys, matching the eight key
    ''' columns copied by FnAssignToDataset and FnRetriveFromDs.
    ''' </summary>
    Public Function FnClearKeyCtls() As Object
        Try
            DTXTBrID.Text = ""
            TXTBrID.Text = ""
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            DTXTRevID.Text = ""
            TXTRevID.Text = ""
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Moves focus to VLBAcctName by its ID, but only while that control is enabled. After
    ''' FnEnableCtls(False), no control receives focus. Both IsChildPage branches give focus to the
    ''' same control.
    ''' </summary>
    Public Function FnFocusToFirstCtl() As Object
        Try

            If IsChildPage = True Then
                If VLBAcctName.Enabled = True Then
                    SetFocus("VLBAcctName")
                End If

            Else
                If VLBAcctName.Enabled = True Then
                    SetFocus("VLBAcctName")
                End If

            End If
        Catch ex As Exception
            Throw

        End Try
        Return Nothing
    End Function

    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean) As Object
        Try
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Toggles the visible value fields, the remarks box and the three action buttons together.
    ''' Hidden fields and key boxes are not touched here; their state comes from FnEnableKeyCtls and
    ''' FnEnableSubKeyCtls.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean) As Object
        Try

            VLBAcctName.Enabled = Enabled
            VLBPurPose.Enabled = Enabled
            VLBRevDate.Enabled = Enabled
            VLBLnAmt.Enabled = Enabled
            VLBTotOS.Enabled = Enabled
            VLBExtendAmt.Enabled = Enabled
            VLBRevLnAmt.Enabled = Enabled
            VLBTenureDays.Enabled = Enabled
            VLBTenureMonths.Enabled = Enabled
            VLBExtendedDays.Enabled = Enabled
            VLBExtendedMonths.Enabled = Enabled
            VLBRevDays.Enabled = Enabled
            VLBRevMonths.Enabled = Enabled
            VLBOpeningDt.Enabled = Enabled
            VLBExpiryDt.Enabled = Enabled
            VLBRevExpDate.Enabled = Enabled
            ' The buttons expose Disabled rather than Enabled, so the flag is inverted: Enabled
            ' True gives Disabled False.
            BTNRepayCalc.Disabled = Not Enabled

            VLBEFI.Enabled = Enabled
            VLBPrinRepayamt.Enabled = Enabled
            VLBFirstmonInstAmt.Enabled = Enabled
            VLBRestMonInstAmt.Enabled = Enabled

            BTNRepSch.Disabled = Not Enabled
            BTNRateofInterest.Disabled = Not Enabled

            VLBIntVariance.Enabled = Enabled
            VLBIntVarRate.Enabled = Enabled
            VLBRevIntVariance.Enabled = Enabled
            VLBRevIntVarRate.Enabled = Enabled
            MULRemarks.Enabled = Enabled

        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean) As Object
        Try
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Sets the same three buttons as FnEnableCtls, inverted in the same way, without touching the
    ''' value fields, so a caller can lock or unlock the buttons alone.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean) As Object
        Try
            BTNRepayCalc.Disabled = Not Enabled
            BTNRepSch.Disabled = Not Enabled
            BTNRateofInterest.Disabled = Not Enabled
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean) As Object
        Try
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Only the plain key boxes are toggled; the D-prefixed boxes keep whatever Enabled state they
    ''' already have.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean) As Object
        Try
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
            TXTRevID.Enabled = Enabled


        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean) As Object
        Try
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Drives the four find controls that sit beside the key boxes; the Disabled flag and the Class
    ''' attribute always change together.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean) As Object
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTPrdID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            TTFTXTRevID.Disabled = Not Enabled

            ' Each Class entry is removed before one is added. After the call each control carries
            ' a single Class value: find when Enabled is True and finddisabled when it is False.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTPrdID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            TTFTXTRevID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTPrdID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
                TTFTXTRevID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
                TTFTXTRevID.Attributes.Add("Class", "finddisabled")
            End If
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean) As Object
        Try
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean) As Object
        Try
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' When SetXml is True, copies the CtlName column of row 0 of TableName into Hdnxml as a
    ''' string; with SetXml False, no control or row changes. CtlName must match a column of that
    ''' table. CStr throws on a DBNull value, and a table with no rows fails at Rows(0); both
    ''' exceptions are rethrown.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean) As Object
        Try
            If SetXml = True Then
                Hdnxml.Value = CStr(dsFlds.Tables(TableName).Rows(0).Item(CtlName))
            End If
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

#End Region


End Class
