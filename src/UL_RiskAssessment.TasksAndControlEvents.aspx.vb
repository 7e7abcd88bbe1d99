' This partial page class moves the form's field dataset to and from a server-side manager as XML,
' turns any task names it gets back into browser script, and keeps a running risk score for the
' assessment. For the round-trip, FnAssignToDataset first fills dsFlds from the form (except on
' page init) and the event time is stamped. The data is then serialized and passed to objOMan, and
' element 1 of the returned array is parsed back into dsFlds before FnExecuteTask reads evTaskName
' from it. Separately, each score dropdown copies its selected value into a paired textbox and
' calls fnsum. fnsum adds up those textboxes and maps the total to a grade from S1 to S4.
Partial Public Class UL_RiskAssessment
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Sets key and non-key fields to opposite edit states, so either the lookup key or the record
    ''' body is editable but not both. IsSetFocus chooses whether the cursor then moves to the first
    ''' editable control of the group that was opened.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page, all four groups of parent-form controls are disabled whatever the
            ' flag says, so only this page's own controls stay usable.
            If IsChildPage = True Then
                Call FnEnableParentFrmCtls(False)
                Call FnEnableParentFrmSubCtls(False)
                Call FnEnableParentFrmKeyCtls(False)
                Call FnEnableParentFrmSubKeyCtls(False)
            Else
                Call FnEnableParentFrmCtls(ShwNonKeyflds)
                Call FnEnableParentFrmSubCtls(ShwNonKeyflds)
                Call FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                Call FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            ' This page's own controls always follow the flag, with key controls taking the
            ' inverse.
            Call FnEnableCtls(ShwNonKeyflds)
            Call FnEnableSubCtls(ShwNonKeyflds)
            Call FnEnableKeyCtls(Not ShwNonKeyflds)
            Call FnEnableSubKeyCtls(Not ShwNonKeyflds)

            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If

        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace, so the Try blocks
            ' in this class add no handling of their own.
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Both branches test the same control, so IsChildPage does not change the result. Focus goes
    ''' to TXTBrID only if key fields are currently enabled.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                ' DirectCast raises an InvalidCastException if TXTBrID is not a TTtext.FRW.TTtext.
                If DirectCast(TXTBrID, TTtext.FRW.TTtext).Enabled = True Then SetFocus("TXTBrID")
            Else
                If DirectCast(TXTBrID, TTtext.FRW.TTtext).Enabled = True Then SetFocus("TXTBrID")
            End If

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Saves the form through objOMan.FnSetToDB, reloads the returned data into dsFlds, runs any
    ''' tasks it names, and returns the status string in element 0.
    ''' </summary>
    Function FnExecuteValues()
        Dim retStr() As String
        Try
            ' Copies the current form values into dsFlds so the XML sent below reflects what the
            ' user entered.
            Call FnAssignToDataset()

            Dim dtNow As DateTime = Now
            ' Stamps evDateTime as the date in Global_asax.DateFormat, two spaces, then TimeSpan
            ' text. For example, 14:05:09.5 gives the date followed by "  14:05:09.5000000", and a
            ' whole second gives just "14:05:09".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString)
            ' The call is expected to return at least two elements: 0 is the status handed back to
            ' the caller and 1 is the updated XML. A shorter array throws IndexOutOfRangeException
            ' at the lines below.
            retStr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' Overwrites dsFlds with the server's version, so evTaskName read afterwards comes
            ' from the reply, not from the form.
            objXmlMsg.FuncGetXMLString(retStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            ' Must run after the reload above; otherwise it would see the previous evTaskName.
            Call FnExecuteTask()
            FnExecuteValues = retStr(0)

        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Runs the same sequence as FnExecuteValues, including the save through FnSetToDB, and returns
    ''' element 0 of the reply.
    ''' </summary>
    Function FnPrintValues()
        Dim retStr() As String
        Try
            Call FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString)
            retStr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(retStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Call FnExecuteTask()
            FnPrintValues = retStr(0)

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same round-trip, but sends the triggering control and event names to FnCallFrmUIEvent so the
    ''' server can react to that specific UI event.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim retStr() As String
        Try
            Call FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString)
            retStr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(retStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            Call FnExecuteTask()
            FnUIEventRtnFuncs = retStr(0)

        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Unlike the other round-trips, this one does not call FnAssignToDataset. It sends dsFlds as
    ''' it already stands, with only evDateTime refreshed.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Dim retStr() As String
        Try
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString)


            retStr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Call FnExecuteTask()
            FnPageInitFuncs = retStr(0)

        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Splits a pipe-separated task list. With a function name it builds one JavaScript call per
    ''' task; for example, "A|B" with "FnExecuteTasks" gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name it hands each task to
    ''' FnExeCuteServerTasks instead and returns Nothing, because StrTask is never assigned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Dim StrTsplit() As String
        Dim I, J As Integer
        Dim StrTask As String
        Try
            ' VB's Split on an empty string returns one empty element, so an empty Value still
            ' makes one pass through the loop.
            StrTsplit = Split(Value, "|")
            J = StrTsplit.Length - 1

            For I = 0 To J
                If FnName <> "" Then
                    ' Concatenating onto the unassigned StrTask treats Nothing as an empty string,
                    ' so the first pass needs no initialization.
                    StrTask = StrTask & FnName & "('" & StrTsplit(I) & "');"
                Else
                    FnExeCuteServerTasks(StrTsplit(I))
                End If

            Next
            Return StrTask
        Catch ex As Exception
            Throw

        End Try
    End Function
    ''' <summary>
    ''' Reads evTaskName from the dataset, keeps it in ViewState across postbacks, and, when it is
    ''' non-empty, emits it as a startup script and also runs it through the server-side pass.
    ''' Nothing happens when no task name is present.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String

        Dim FnStr As String
        Try
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If Me.ViewState("ScrTaskName") <> "" Then
                FnStr = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' The two script keys let a call from IsFromPB and a normal call both register in
                ' one request, because RegisterStartupScript ignores a second script under a key
                ' already used.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", FnStr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", FnStr)
                End If
                ' The empty function name switches FnSplitTaskGrp to its server-side branch.
                ' Entity columns are then written to storage after the tasks.
                Call FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                Call AsgnEntColintoStorage()
            End If

        Catch ex As Exception
            Throw

        End Try
    End Function
    ''' <summary>
    ''' Returns a fixed XML list of control-name-to-caption pairs under a DETAIL root with one Table
    ''' element per pair. Several captions simply repeat the control name.
    ''' </summary>
    Function FnXMLforCaption() As String

        Try
            FnXMLforCaption = "<DETAIL>" & _
                  "  <Table>" & _
                              "    <PageCtlName>AcctID</PageCtlName>" & _
                              "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>AcctName</PageCtlName>" & _
                              "    <PageCtlCaption>Account Name</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>AcctOpeningDate</PageCtlName>" & _
                              "    <PageCtlCaption>AcctOpeningDate</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>Address</PageCtlName>" & _
                              "    <PageCtlCaption>Address</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>AddressRO</PageCtlName>" & _
                              "    <PageCtlCaption>AddressRO</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>BnkAcctID</PageCtlName>" & _
                              "    <PageCtlCaption>BankAccount ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>BrID</PageCtlName>" & _
                              "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>BusnsDt</PageCtlName>" & _
                              "    <PageCtlCaption>BusnsDt</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>HAddTr</PageCtlName>" & _
                              "    <PageCtlCaption>HAddTr</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>OBnkID</PageCtlName>" & _
                              "    <PageCtlCaption>Other Bank ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>OBrID</PageCtlName>" & _
                              "    <PageCtlCaption>Other Branch ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>OprBrid</PageCtlName>" & _
                              "    <PageCtlCaption>OprBrid</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>PGCaption</PageCtlName>" & _
                              "    <PageCtlCaption>BR Account Creation</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>PrdID</PageCtlName>" & _
                              "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>SigAuthority</PageCtlName>" & _
                              "    <PageCtlCaption>SigAuthority</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>Status</PageCtlName>" & _
                              "    <PageCtlCaption>Status</PageCtlCaption>" & _
                              "  </Table>" & _
                              "</DETAIL>"
        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

    ''' <summary>
    ''' Each score dropdown follows the same pattern: copy the selected value into its paired
    ''' textbox, then recalculate the total and grade.
    ''' </summary>
    Protected Sub LCBOOCC1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LCBOOCC1.SelectedIndexChanged
        TXTOCC1.Text = LCBOOCC1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LCBOpos1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LCboPos1.SelectedIndexChanged
        TxtPos1.Text = LCboPos1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LCboAGE1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LCboAGE1.SelectedIndexChanged
        Txtage1.Text = LCboAGE1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LCBoEdu1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LCBoEdu1.SelectedIndexChanged
        TxtEdu1.Text = LCBoEdu1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LCboser1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LCBoser1.SelectedIndexChanged
        Txtser1.Text = LCBoser1.SelectedValue.ToString
        Call fnsum()
    End Sub
    ''' <summary>
    ''' Incase1 and Bus1 exclude each other. Choosing "0" here re-enables the Bus1 dropdown and
    ''' blanks its score, while any other value locks Bus1.
    ''' </summary>
    Protected Sub LcboIncase1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LCBoIncase1.SelectedIndexChanged
        TxtIncase1.Text = LCBoIncase1.SelectedValue.ToString
        Call fnsum()
        If LCBoIncase1.SelectedValue = "0" Then
            LcboBus1.Enabled = True
            TxtBus1.Text = ""
        Else
            LcboBus1.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the Incase1 handler: "0" re-enables Incase1 and blanks its score, while any other
    ''' value locks it.
    ''' </summary>
    Protected Sub LcboBus1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboBus1.SelectedIndexChanged
        TxtBus1.Text = LcboBus1.SelectedValue.ToString
        Call fnsum()
        If LcboBus1.SelectedValue = "0" Then
            LCBoIncase1.Enabled = True
            TxtIncase1.Text = ""
        Else
            LCBoIncase1.Enabled = False
        End If
    End Sub
    Protected Sub LcboGood1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboGood1.SelectedIndexChanged
        TxtGood1.Text = LcboGood1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LcboCib1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboCib1.SelectedIndexChanged
        TxtCib1.Text = LcboCib1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LcboIIr1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboIIr1.SelectedIndexChanged
        TxtIIr1.Text = LcboIIr1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LcboOth1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboOth1.SelectedIndexChanged
        TxtOth1.Text = LcboOth1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LcboNet1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboNet1.SelectedIndexChanged
        TxtNet1.Text = LcboNet1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LcboLtv1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboLtv1.SelectedIndexChanged
        TxtLtv1.Text = LcboLtv1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LcboPrime1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboPrime1.SelectedIndexChanged
        TxtPrime1.Text = LcboPrime1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LcboAdd1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboAdd1.SelectedIndexChanged
        TxtAdd1.Text = LcboAdd1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LcboMode1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboMode1.SelectedIndexChanged
        TxtMode1.Text = LcboMode1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LcboBorr1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboBorr1.SelectedIndexChanged
        TxtBorr1.Text = LcboBorr1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub Lcboper1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lcboper1.SelectedIndexChanged
        Txtper1.Text = Lcboper1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub LcboRepay1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboRepay1.SelectedIndexChanged
        TxtRepay1.Text = LcboRepay1.SelectedValue.ToString
        Call fnsum()
    End Sub
    Protected Sub Lcbocheq1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lcbocheq1.SelectedIndexChanged
        Txtcheq1.Text = Lcbocheq1.SelectedValue.ToString
        Call fnsum()
    End Sub
    ''' <summary>
    ''' Sums the twenty score textboxes into Txttotal and sets TxtRisk from the total.
    ''' </summary>
    Private Function fnsum()
        Dim Total As Integer
        Total = Val(Txttotal.Text)
        ' Val reads the leading number of each text and gives 0 for blank or non-numeric text. Its
        ' Double result is rounded to the nearest even integer when stored in Total, so 90.5
        ' becomes 90.
        Total = Val(TXTOCC1.Text) + Val(TxtPos1.Text) + Val(Txtage1.Text) + Val(TxtEdu1.Text) + Val(Txtser1.Text) + Val(TxtIncase1.Text) + Val(TxtBus1.Text) + Val(TxtGood1.Text) + Val(TxtCib1.Text) + Val(TxtIIr1.Text) + Val(TxtOth1.Text) + Val(TxtNet1.Text) + Val(TxtLtv1.Text) + Val(TxtPrime1.Text) + Val(TxtAdd1.Text) + Val(TxtMode1.Text) + Val(TxtRepay1.Text) + Val(Txtper1.Text) + Val(TxtBorr1.Text) + Val(Txtcheq1.Text)
        Txttotal.Text = Total.ToString
        ' The bands are 100 or more for S1, 96 to 99 for S2, 91 to 95 for S3, and below 91 for S4.
        ' Because Total is an Integer, every value falls into exactly one band; for example, 97
        ' gives S2 and 95 gives S3.
        If Total >= 100 Then
            TxtRisk.Text = "S1"
        ElseIf Total >= 96 And Total < 100 Then
            TxtRisk.Text = "S2"
        ElseIf Total >= 91 And Total <= 95 Then
            TxtRisk.Text = "S3"
        ElseIf Total < 91 Then
            TxtRisk.Text = "S4"
        End If
    End Function
End Class
