' Backs a data-entry page with a scoring grid. The first half keeps the page dataset dsFlds in
' step with a server object. Each round trip stamps evDateTime, sends dsFlds as XML to objOMan,
' reads the reply XML back into dsFlds, and lets FnExecuteTask turn the evTaskName column into
' client script calls and server task calls. FnClearDataset gives each working table a blank first
' row, and FnShowNonKeyFlds switches the page between key entry and non-key entry. The second half
' copies each score drop-down into a text box and re-runs fnsum, which totals the boxes and sets a
' grade from S1 to S4.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient


Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports System.Runtime.InteropServices

Imports System.EventArgs
Imports System.Object
Imports TTDataAccess.DataAccess
Imports WELNONOFRW.FRW
Imports TTDateWeb.DateWeb
Imports WELNONO.OM_Loans


#End Region

Partial Public Class UL_InPrincipal
    Inherits System.Web.UI.Page

#Region "Page Level Variables"
#End Region

#Region "Controls"
#End Region

#Region "Page Init FN"
    ''' <summary>
    ''' Makes sure each working table of dsFlds holds at least one row, adding a fresh row to any
    ''' empty table, then sets the listed columns of row 0 to empty strings so a new entry starts
    ''' blank. Columns not named here keep whatever row 0 already held. For TBLOMTASK, only the row
    ''' is ensured here; the whole dataset is then handed to ProcClearOMTaskDS.
    ''' </summary>
    Public Function FnClearDataset() As Object

        Try
            Dim LinDRow As DataRow
            Dim ParDRow As DataRow
            Dim OMDRow As DataRow
            Dim LinDDefRow As DataRow
            Dim SelDRow As DataRow
            ' Rows(0) below would throw on an empty table, so a row is appended first. A table
            ' that already has rows is reused, and only its first row is reset.
            If dsFlds.Tables("BRS_tInstEnt").Rows.Count <= 0 Then
                LinDRow = dsFlds.Tables("BRS_tInstEnt").NewRow
                dsFlds.Tables("BRS_tInstEnt").Rows.Add(LinDRow)
            End If
            With dsFlds.Tables("BRS_tInstEnt").Rows(0)
                .Item("BrID") = ""
                .Item("PrdID") = ""
                .Item("CFPOL") = ""
                .Item("CusID") = ""
                .Item("LTXTCoapp") = ""
                .Item("LTXTTotMonInc") = ""
                .Item("LTXTTotMonDed") = ""
                .Item("LTXTProjCost") = ""

                .Item("LTXTbussenp") = ""
                .Item("LTXTnbank") = ""
                .Item("LTXTprimesec") = ""
                .Item("LTXTperfs") = ""
                .Item("LTXTmodofrepay") = ""
                .Item("LTXTCibil") = ""
                .Item("LTXTfinpapers") = ""
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                ParDRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(ParDRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("Address") = ""
                .Item("AddressRO") = ""
                .Item("HAddTr") = ""
                .Item("OprBrid") = ""
                .Item("BusnsDt") = ""

            End With
            If dsFlds.Tables("Lon_select").Rows.Count <= 0 Then
                SelDRow = dsFlds.Tables("Lon_select").NewRow
                dsFlds.Tables("Lon_select").Rows.Add(SelDRow)
            End If
            With dsFlds.Tables("Lon_select").Rows(0)
                .Item("OCCOLD") = ""
                .Item("IIROLD") = ""
                .Item("NETOLD") = ""
                .Item("PRIMEOLD") = ""
                .Item("LTVOLD") = ""

            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                LinDDefRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(LinDDefRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                OMDRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(OMDRow)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Puts the page into one of two modes. With ShwNonKeyflds True, the non-key and sub controls
    ''' are enabled and the key controls disabled; with False it is the reverse, so the user edits
    ''' either the key fields or the detail fields. IsSetFocus False leaves focus where it is.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True) As Object
        Try
            ' On a child page every parent-form control group is disabled whatever the flag, so
            ' only this page's own controls follow the chosen mode.
            If IsChildPage Then
                Me.FnEnableParentFrmCtls(False)
                Me.FnEnableParentFrmSubCtls(False)
                Me.FnEnableParentFrmKeyCtls(False)
                Me.FnEnableParentFrmSubKeyCtls(False)
            Else
                Me.FnEnableParentFrmCtls(ShwNonKeyflds)
                Me.FnEnableParentFrmSubCtls(ShwNonKeyflds)
                Me.FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                Me.FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            Me.FnEnableCtls(ShwNonKeyflds)
            Me.FnEnableSubCtls(ShwNonKeyflds)
            Me.FnEnableKeyCtls(Not ShwNonKeyflds)
            Me.FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' Focus follows the enabled side: the first non-key control in detail mode, the first
            ' key control in key mode.
            If IsSetFocus Then
                If ShwNonKeyflds Then
                    Me.FnFocusToFirstCtl()
                Else
                    Me.FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Focus goes to TXTBrID whether or not this is a child page, and only when that box is
    ''' enabled, so calling this while the key controls are disabled leaves focus unchanged.
    ''' </summary>
    Public Function FnFocusToFirstKCtl() As Object
        Try
            If IsChildPage Then
                If Me.TXTBrID.Enabled Then Me.SetFocus("TXTBrID")
            Else
                If Me.TXTBrID.Enabled Then Me.SetFocus("TXTBrID")
            End If
        Catch
            Throw
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Save round trip. The form is first copied into dsFlds by FnAssignToDataset, so the XML sent
    ''' to objOMan.FnSetToDB carries what is on screen. The reply is a two-element array: element 1
    ''' is XML read back into dsFlds, and element 0 is returned to the caller. FnExecuteTask(False)
    ''' then acts on whatever evTaskName the reply left in dsFlds.
    ''' </summary>
    Public Function FnExecuteValues() As Object
        Try
            Me.FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' evDateTime is the date in Global_asax.DateFormat, two spaces, then the time of day
            ' as a TimeSpan string. For example, exactly 14:05:09 gives "14:05:09", and any
            ' fraction of a second adds seven digits after a dot.
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim XmlReturnValue(1) As String
            XmlReturnValue = objOMan.FnSetToDB(Me.objXmlMsg.FuncSetXMLString(Me.ColnEntVar, Me.dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply must be read into dsFlds before FnExecuteTask runs, because that call
            ' reads evTaskName from the refreshed dataset.
            Me.objXmlMsg.FuncGetXMLString(XmlReturnValue(1), Me.ColnEntVar, Me.dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = XmlReturnValue(0)
            Me.FnExecuteTask(False)
        Catch
            Throw
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Runs the same sequence as FnExecuteValues, including the FnSetToDB call. A print request
    ''' therefore also sends the current form to objOMan and refreshes dsFlds from the reply; the
    ''' returned value is element 0 of that reply.
    ''' </summary>
    Public Function FnPrintValues() As Object
        Try
            Me.FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim XmlReturnValue(1) As String
            XmlReturnValue = objOMan.FnSetToDB(Me.objXmlMsg.FuncSetXMLString(Me.ColnEntVar, Me.dsFlds, StrErrMsg), blnAllowOverride)
            Me.objXmlMsg.FuncGetXMLString(XmlReturnValue(1), Me.ColnEntVar, Me.dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = XmlReturnValue(0)
            Me.FnExecuteTask(False)
        Catch
            Throw
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Sends a control event to objOMan: CtlName and EventName travel with the serialised dataset
    ''' through FnCallFrmUIEvent. The reply is handled as in FnExecuteValues, so an event can change
    ''' dsFlds and queue tasks; element 0 is returned as a String.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Me.FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim XmlReturnValue(1) As String
            XmlReturnValue = objOMan.FnCallFrmUIEvent(Me.objXmlMsg.FuncSetXMLString(Me.ColnEntVar, Me.dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            Me.objXmlMsg.FuncGetXMLString(XmlReturnValue(1), Me.ColnEntVar, Me.dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = XmlReturnValue(0)
            Me.FnExecuteTask(False)
        Catch
            Throw
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Initial-load round trip through objOMan.FnInitPage. Unlike the other three round trips, it
    ''' does not call FnAssignToDataset, so the request carries dsFlds exactly as it already stands
    ''' rather than the form contents.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim XmlReturnValue(1) As String
            XmlReturnValue = objOMan.FnInitPage(Me.objXmlMsg.FuncSetXMLString(Me.ColnEntVar, Me.dsFlds, StrErrMsg), blnAllowOverride)
            Me.objXmlMsg.FuncGetXMLString(XmlReturnValue(1), Me.ColnEntVar, Me.dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = XmlReturnValue(0)
            Me.FnExecuteTask(False)
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Splits a pipe-separated task list and handles each piece in one of two ways. With a FnName
    ''' it builds a script fragment: Value "A|B" with FnName "FnExecuteTasks" gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty FnName it passes each piece to
    ''' FnExeCuteServerTasks in list order, and the returned string stays Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim Res() As String
            Dim Count As Integer
            Dim i As Integer
            Dim RtnStr As String
            Res = Split(Value, "|")
            Count = Res.Length - 1
            For i = 0 To Count
                If FnName <> "" Then
                    ' Pieces go between single quotes unchanged. An empty piece from a doubled or
                    ' trailing pipe still produces a call, with '' as its argument.
                    RtnStr = RtnStr & FnName & "('" & Res(i) & "');"
                Else
                    Me.FnExeCuteServerTasks(Res(i))
                End If
            Next
            Return RtnStr
        Catch
            Throw
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Reads evTaskName from dsFlds and keeps it in ViewState under ScrTaskName. If it is not
    ''' empty, it registers a startup script that calls the client function FnExecuteTasks once per
    ''' task, runs the same tasks on the server, and then calls AsgnEntColintoStorage. With an empty
    ''' task name nothing is registered or run.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Me.ViewState("ScrTaskName") = Me.FnRtnColValue("evTaskName")
            Dim StrTask As String
            If Me.ViewState("ScrTaskName") <> "" Then
                StrTask = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' RegisterStartupScript keeps only the first script registered under a key for the
                ' page. The two keys let a run with IsFromPB set and a run without it both emit
                ' their blocks in one request.
                If Not IsFromPB Then
                    Me.RegisterStartupScript("ExecuteTask", StrTask)
                Else
                    Me.RegisterStartupScript("DefaultExecuteTask", StrTask)
                End If
                ' The server tasks run during this request, before the page renders. The client
                ' calls registered above run only once the page loads in the browser.
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                Me.AsgnEntColintoStorage()
            End If
        Catch
            Throw
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Returns fixed XML that maps page control names to captions, with one Table element per
    ''' control under a DETAIL root. The captions repeat the control names, except Brid, which is
    ''' captioned BrID. The list is a literal, so a control added to the page needs its Table added
    ''' here by hand.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>" & _
                       "   <Table>" & _
                       "    <PageCtlName>Brid</PageCtlName>" & _
                       "    <PageCtlCaption>BrID</PageCtlCaption>" & _
                       "  </Table>" & _
 "<Table>" & _
                       "    <PageCtlName>PrdID</PageCtlName>" & _
                       "    <PageCtlCaption>PrdID</PageCtlCaption>" & _
                       "  </Table>" & _
 " <Table>" & _
                       "    <PageCtlName>CFPOL</PageCtlName>" & _
                       "    <PageCtlCaption>CFPOL</PageCtlCaption>" & _
                       "  </Table>" & _
 " <Table>" & _
                       "    <PageCtlName>CusID</PageCtlName>" & _
                       "    <PageCtlCaption>CusID</PageCtlCaption>" & _
                       "  </Table>" & _
 " <Table>" & _
                       "    <PageCtlName>LTXTCusName</PageCtlName>" & _
                       "    <PageCtlCaption>LTXTCusName</PageCtlCaption>" & _
                       "  </Table>" & _
                      "<Table>" & _
                      "    <PageCtlName>LTXTCoapp</PageCtlName>" & _
                      "    <PageCtlCaption>LTXTCoapp</PageCtlCaption>" & _
                      "  </Table>" & _
 "<Table>" & _
    "    <PageCtlName>LTXTTotMonInc</PageCtlName>" & _
    "    <PageCtlCaption>LTXTTotMonInc</PageCtlCaption>" & _
    "  </Table>" & _
 "<Table>" & _
    "    <PageCtlName>LTXTTotMonDed</PageCtlName>" & _
    "    <PageCtlCaption>LTXTTotMonDed</PageCtlCaption>" & _
    "  </Table>" & _
 "<Table>" & _
    "    <PageCtlName>LTXTProjCost</PageCtlName>" & _
    "    <PageCtlCaption>LTXTProjCost</PageCtlCaption>" & _
    "  </Table>" & _
 "<Table>" & _
    "    <PageCtlName>LTXTLoanPur</PageCtlName>" & _
    "    <PageCtlCaption>LTXTLoanPur</PageCtlCaption>" & _
    "  </Table>" & _
 "<Table>" & _
    "    <PageCtlName>LTXTbussenp</PageCtlName>" & _
    "    <PageCtlCaption>LTXTbussenp</PageCtlCaption>" & _
    "  </Table>" & _
 "<Table>" & _
    "    <PageCtlName>LTXTnbank</PageCtlName>" & _
    "    <PageCtlCaption>LTXTnbank</PageCtlCaption>" & _
    "  </Table>" & _
 "<Table>" & _
    "    <PageCtlName>LTXTprimesec</PageCtlName>" & _
    "    <PageCtlCaption>LTXTprimesec</PageCtlCaption>" & _
    "  </Table>" & _
 "<Table>" & _
    "    <PageCtlName>LTXTperfs</PageCtlName>" & _
    "    <PageCtlCaption>LTXTperfs</PageCtlCaption>" & _
    "  </Table>" & _
 "<Table>" & _
    "    <PageCtlName>LTXTmodofrepay</PageCtlName>" & _
    "    <PageCtlCaption>LTXTmodofrepay</PageCtlCaption>" & _
    "  </Table>" & _
 "<Table>" & _
    "    <PageCtlName>LTXTCibil</PageCtlName>" & _
    "    <PageCtlCaption>LTXTCibil</PageCtlCaption>" & _
    "  </Table>" & _
 "<Table>" & _
    "    <PageCtlName>LTXTfinpapers</PageCtlName>" & _
    "    <PageCtlCaption>LTXTfinpapers</PageCtlCaption>" & _
    "  </Table>" & _
 "</DETAIL>"
        Catch
            Throw
        Finally
        End Try
    End Function
#End Region

#Region "Server Tasks"
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function
#End Region

#Region "Combo Change Function"
    ''' <summary>
    ''' Each drop-down in this region copies its selected value into its paired score text box and
    ''' then calls fnsum. Txttotal and TxtRisk are therefore recomputed on every change, and fnsum
    ''' reads the text boxes rather than the drop-downs.
    ''' </summary>
    Protected Sub LCBOOCC1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LCBOOCC1.SelectedIndexChanged

        TXTOCC1.Text = LCBOOCC1.SelectedValue.ToString()
        fnsum()
    End Sub

    Protected Sub LCBOpos1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LCboPos1.SelectedIndexChanged
        TxtPos1.Text = LCboPos1.SelectedValue.ToString()
        fnsum()
    End Sub
    Protected Sub LCboAGE1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LCboAGE1.SelectedIndexChanged
        Txtage1.Text = LCboAGE1.SelectedValue.ToString()
        fnsum()
    End Sub
    Protected Sub LCBoEdu1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LCBoEdu1.SelectedIndexChanged
        TxtEdu1.Text = LCBoEdu1.SelectedValue.ToString()
        fnsum()
    End Sub
    Protected Sub LCboser1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LCBoser1.SelectedIndexChanged
        Txtser1.Text = LCBoser1.SelectedValue.ToString()
        fnsum()
    End Sub
    ''' <summary>
    ''' The income-case and business scores exclude each other. Picking value "0" here re-enables
    ''' the business drop-down and blanks TxtBus1, while any other value disables the business
    ''' drop-down.
    ''' </summary>
    Protected Sub LcboIncase1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LCBoIncase1.SelectedIndexChanged
        TxtIncase1.Text = LCBoIncase1.SelectedValue.ToString()
        fnsum()
        If LCBoIncase1.SelectedValue = "0" Then
            LcboBus1.Enabled = True
            TxtBus1.Text = ""
        Else
            LcboBus1.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the income-case handler: "0" re-enables the income-case drop-down and blanks
    ''' TxtIncase1, and any other value disables it.
    ''' </summary>
    Protected Sub LcboBus1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboBus1.SelectedIndexChanged
        TxtBus1.Text = LcboBus1.SelectedValue.ToString()
        fnsum()
        If LcboBus1.SelectedValue = "0" Then
            LCBoIncase1.Enabled = True
            TxtIncase1.Text = ""
        Else
            LCBoIncase1.Enabled = False
        End If
    End Sub
    Protected Sub LcboGood1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboGood1.SelectedIndexChanged
        TxtGood1.Text = LcboGood1.SelectedValue.ToString()
        fnsum()
    End Sub

    Protected Sub LcboCib1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboCib1.SelectedIndexChanged
        TxtCib1.Text = LcboCib1.SelectedValue.ToString()
        fnsum()
    End Sub


    Protected Sub LcboIIr1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboIIr1.SelectedIndexChanged
        TxtIIr1.Text = LcboIIr1.SelectedValue.ToString()
        fnsum()
    End Sub


    Protected Sub LcboOth1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboOth1.SelectedIndexChanged
        TxtOth1.Text = LcboOth1.SelectedValue.ToString()
        fnsum()
    End Sub

    Protected Sub LcboNet1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboNet1.SelectedIndexChanged
        TxtNet1.Text = LcboNet1.SelectedValue.ToString()
        fnsum()
    End Sub

    Protected Sub LcboLtv1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboLtv1.SelectedIndexChanged
        TxtLtv1.Text = LcboLtv1.SelectedValue.ToString()
        fnsum()
    End Sub

    Protected Sub LcboPrime1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboPrime1.SelectedIndexChanged
        TxtPrime1.Text = LcboPrime1.SelectedValue.ToString()
        fnsum()
    End Sub

    Protected Sub LcboAdd1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboAdd1.SelectedIndexChanged
        TxtAdd1.Text = LcboAdd1.SelectedValue.ToString()
        fnsum()
    End Sub
    Protected Sub LcboMode1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboMode1.SelectedIndexChanged
        TxtMode1.Text = LcboMode1.SelectedValue.ToString()
        fnsum()
    End Sub

    Protected Sub LcboBorr1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboBorr1.SelectedIndexChanged
        TxtBorr1.Text = LcboBorr1.SelectedValue.ToString()
        fnsum()
    End Sub
    Protected Sub Lcboper1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lcboper1.SelectedIndexChanged
        Txtper1.Text = Lcboper1.SelectedValue.ToString()
        fnsum()
    End Sub
    Protected Sub LcboRepay1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LcboRepay1.SelectedIndexChanged
        TxtRepay1.Text = LcboRepay1.SelectedValue.ToString()
        fnsum()
    End Sub


    Protected Sub Lcbocheq1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lcbocheq1.SelectedIndexChanged
        Txtcheq1.Text = Lcbocheq1.SelectedValue.ToString()
        fnsum()
    End Sub

    ''' <summary>
    ''' Recomputes the total of the twenty score text boxes and grades it. It returns no value; its
    ''' whole effect is writing Txttotal and TxtRisk.
    ''' </summary>
    Private Function fnsum()
        Dim intTotal As Integer
        intTotal = Val(Txttotal.Text)

        ' Val reads each score box as a Double. An empty or non-numeric box counts as 0, and text
        ' such as "12x" counts as 12. The Double sum is rounded to the nearest Integer when stored
        ' in intTotal, with halves going to the even number, so 95.5 becomes 96 and grades S2. A sum
        ' beyond the Integer range throws OverflowException.
        intTotal = Val(TXTOCC1.Text) + Val(TxtPos1.Text) + Val(Txtage1.Text) + Val(TxtEdu1.Text) + Val(Txtser1.Text) + Val(TxtIncase1.Text) + Val(TxtBus1.Text) + Val(TxtGood1.Text) + Val(TxtCib1.Text) + Val(TxtIIr1.Text) + Val(TxtOth1.Text) + Val(TxtNet1.Text) + Val(TxtLtv1.Text) + Val(TxtPrime1.Text) + Val(TxtAdd1.Text) + Val(TxtMode1.Text) + Val(TxtRepay1.Text) + Val(Txtper1.Text) + Val(TxtBorr1.Text) + Val(Txtcheq1.Text)


        ' The rounded total is written back as plain digits, for example 93, before grading.
        ' Txttotal therefore shows the same Integer that the grade below is taken from.
        Txttotal.Text = intTotal.ToString()


        ' Because intTotal is an Integer, the bands meet with no gap: 100 and above is S1, 96 to 99 is
        ' S2, 91 to 95 is S3, and 90 and below, including negative totals, is S4. For example,
        ' scores adding to 93 grade S3.
        If intTotal >= 100 Then
            TxtRisk.Text = "S1"
        ElseIf intTotal >= 96 And intTotal < 100 Then
            TxtRisk.Text = "S2"
        ElseIf intTotal >= 91 And intTotal <= 95 Then
            TxtRisk.Text = "S3"
        ElseIf intTotal < 91 Then
            TxtRisk.Text = "S4"
        End If

    End Function

#End Region

End Class
