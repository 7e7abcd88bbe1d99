' Drives a loan-change page: the purpose selected in CBOPurpose decides which of four detail
' panels, plus the shared SubPanel1, are shown, either locked or left editable. The round-trip
' methods stamp evDateTime, serialize ColnEntVar and dsFlds to XML and pass it to objOMan. They
' parse the second returned string back into the same collections and return the first. Each then
' calls FnExecuteTask, which reads evTaskName from the refreshed values, so the parse must come
' before it. Task names are split on "|" to build a client script and to make one server call per
' name.
Imports TTDataAccess
Imports System.Data.SqlClient


Partial Public Class UL_LON_ERT
    Inherits System.Web.UI.Page

    'Shows the panel of the chosen purpose, disabled
    Public Function FnVisibilityERT()
        ' Any exception raised here is caught and discarded, so callers never see a failure and
        ' the method returns Nothing.
        Try
            ' Matching branches only switch panels on, so a panel shown for an earlier purpose
            ' stays visible unless FnClrPanel or the Else branch has hidden it. Setting Enabled to
            ' False shows the chosen panel read-only.
            If CBOPurpose.Text = "Loan Restriction" Then
                Me.PanelLR.Visible = True
                Me.PanelLR.Enabled = False

                Me.SubPanel1.Visible = True
                Me.SubPanel1.Enabled = False

            ElseIf CBOPurpose.Text = "ROI Change" Then
                Me.PanelROI.Visible = True
                Me.PanelROI.Enabled = False

                Me.SubPanel1.Visible = True
                Me.SubPanel1.Enabled = False

            ElseIf CBOPurpose.Text = "EMI Change" Then
                Me.PanelEMI.Visible = True
                Me.PanelEMI.Enabled = False

                Me.SubPanel1.Visible = True
                Me.SubPanel1.Enabled = False

            ElseIf CBOPurpose.Text = "Tenure Change" Then
                Me.PanelTenr.Visible = True
                Me.PanelTenr.Enabled = False

                Me.SubPanel1.Visible = True
                Me.SubPanel1.Enabled = False

            Else

                ' Any text outside the four purposes, including an empty selection, hides all five
                ' panels.
                Me.PanelLR.Visible = False
                Me.PanelROI.Visible = False
                Me.SubPanel1.Visible = False
                Me.PanelTenr.Visible = False
                Me.PanelEMI.Visible = False

            End If
        Catch Excep As Exception   'General Exception
        End Try
    End Function

    ''' <summary>
    ''' Hides all five panels without touching Enabled. Running it before FnVisibilityERT or
    ''' FnVisibilityERT_New leaves only the new purpose's panels on view.
    ''' </summary>
    Public Function FnClrPanel()

        Me.PanelLR.Visible = False
        Me.PanelROI.Visible = False
        Me.SubPanel1.Visible = False
        Me.PanelTenr.Visible = False
        Me.PanelEMI.Visible = False

    End Function


    'Shows the panel of the chosen purpose without changing Enabled
    Public Function FnVisibilityERT_New()
        ' Picks panels the same way as FnVisibilityERT, but Enabled keeps whatever value it
        ' already had, so a panel locked earlier stays locked and an editable one stays editable.
        Try
            If CBOPurpose.Text = "Loan Restriction" Then
                Me.PanelLR.Visible = True

                Me.SubPanel1.Visible = True

            ElseIf CBOPurpose.Text = "ROI Change" Then
                Me.PanelROI.Visible = True

                Me.SubPanel1.Visible = True

            ElseIf CBOPurpose.Text = "EMI Change" Then
                Me.PanelEMI.Visible = True

                Me.SubPanel1.Visible = True

            ElseIf CBOPurpose.Text = "Tenure Change" Then
                Me.PanelTenr.Visible = True

                Me.SubPanel1.Visible = True

            Else

                Me.PanelLR.Visible = False
                Me.PanelROI.Visible = False
                Me.SubPanel1.Visible = False
                Me.PanelTenr.Visible = False
                Me.PanelEMI.Visible = False

            End If
        Catch Excep As Exception   'General Exception
        End Try
    End Function

    Public Function FnExecuteValues() 'CR-ML167
        Try
            ' FnAssignToDataset runs first so the serialized XML carries the current field values.
            FnAssignToDataset()
            Dim strResult() As String ' Array Is used To hold multiple return values from Middle tier.
            Dim dtNow As DateTime = Now()
            ' The stamp is the date in Global_asax.DateFormat, then two spaces, then the TimeSpan
            ' text of the time of day, such as 14:05:09.1234567.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ' Element 0 of the returned array becomes the function's result and element 1 holds
            ' the XML that refreshes the collections, so the array needs at least two entries or
            ' the indexing throws.
            strResult = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' Read the return values from Middle tier.
            objXmlMsg.FuncGetXMLString(strResult(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnExecuteValues = strResult(0)
            ' Runs after the collections are refreshed, so a task named in evTaskName by the
            ' middle tier is scheduled in this same response.
            FnExecuteTask()
        Catch
            ' A bare Throw keeps the original stack trace and leaves handling to the caller.
            Throw
        End Try
    End Function

    Public Function FnPrintValues() ' CR-ML200
        Try
            ' Repeats the FnExecuteValues sequence step for step, including the FnSetToDB call;
            ' only the name the result is returned under differs.
            FnAssignToDataset()
            Dim strResult() As String ' Array Is used To hold multiple return values from Middle tier.
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            strResult = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' Read the return values from Middle tier.
            objXmlMsg.FuncGetXMLString(strResult(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPrintValues = strResult(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            Dim strResult() As String ' Array Is used To hold multiple return values from Middle tier.
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ' The control and event names go to FnCallFrmUIEvent along with the XML, so the middle
            ' tier learns which UI action triggered this round trip.
            strResult = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strResult(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strResult(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Public Function FnPageInitFuncs() As String
        Try
            ' Unlike the other round trips this skips FnAssignToDataset and sends the collections
            ' as they stand, with only evDateTime updated.
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            Dim strResult() As String ' Array Is used To hold multiple return values from Middle tier.
            strResult = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strResult(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strResult(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Example: Value "A|B" with FnName "FnExecuteTasks" returns
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With FnName empty it calls FnExeCuteServerTasks
    ''' for "A" and then "B", and returns Nothing because Str is never assigned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim Values() As String
            Dim ValLen As Integer
            Dim LoopCount As Integer
            Dim Str As String
            Values = Split(Value, "|")
            ValLen = Values.Length - 1
            For LoopCount = 0 To ValLen
                If FnName <> "" Then
                    ' Str starts as Nothing, which VB treats as an empty string when
                    ' concatenating, so the first pass yields just the first call.
                    Str = Str + FnName + "('" + Values(LoopCount) + "');"
                Else
                    FnExeCuteServerTasks(Values(LoopCount))
                End If
            Next 'loopcount
            Return Str
        Catch
            Throw
        End Try
    End Function

    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim TaskClickJava As String
            ' Keeping the task names in ViewState carries them with the page across postbacks.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                TaskClickJava = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                If Not IsFromPB Then
                    ' Separate script keys let a push-button run and a normal run both register in
                    ' one request. A second registration under the same key in one request is
                    ' ignored by RegisterStartupScript.
                    RegisterStartupScript("ExecuteTask", TaskClickJava)
                Else
                    RegisterStartupScript("DefaultExecuteTask", TaskClickJava)
                End If
                ' Second pass over the same names with an empty function name, which makes one
                ' server-side call per task instead of building script.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnXMLforCaption() As String
        Try
            ' Returns a fixed list of 15 Table entries, each pairing a PageCtlName with its
            ' display caption. The spaces between tags are part of the returned text.
            Return ("<DETAIL>  " & _
                    "<Table>    " & _
                        "<PageCtlName>AcctID</PageCtlName>    " & _
                        "<PageCtlCaption>Account ID</PageCtlCaption>  " & _
                    "</Table>  " & _
                    "<Table>    " & _
                        "<PageCtlName>BrID</PageCtlName>    " & _
                        "<PageCtlCaption>Branch ID</PageCtlCaption>  " & _
                    "</Table>  " & _
                    "<Table>    " & _
                        "<PageCtlName>Purpose</PageCtlName>    " & _
                        "<PageCtlCaption>Purpose</PageCtlCaption>  " & _
                    "</Table>  " & _
                    "<Table>    " & _
                        "<PageCtlName>OprBrID</PageCtlName>    " & _
                        "<PageCtlCaption>OprBrID</PageCtlCaption>  " & _
                    "</Table>  " & _
                    "<Table>    " & _
                        "<PageCtlName>PGCaption</PageCtlName>    " & _
                        "<PageCtlCaption>Post Dated Cheque Details</PageCtlCaption>  " & _
                    "</Table>  " & _
                    "<Table>    " & _
                        "<PageCtlName>PrdID</PageCtlName>    " & _
                        "<PageCtlCaption>Product ID</PageCtlCaption>  " & _
                    "</Table> " & _
                    "<Table>    " & _
                        "<PageCtlName>SancAmt</PageCtlName>    " & _
                        "<PageCtlCaption>Sanction Amount</PageCtlCaption>  " & _
                    "</Table>" & _
                    "<Table>    " & _
                        "<PageCtlName>LnAmt</PageCtlName>    " & _
                        "<PageCtlCaption>Loan Amount</PageCtlCaption>  " & _
                    "</Table>" & _
                    "<Table>    " & _
                        "<PageCtlName>RevLnAmt</PageCtlName>    " & _
                        "<PageCtlCaption>Revised Loan Amount</PageCtlCaption>  " & _
                    "</Table>" & _
                    "<Table>    " & _
                        "<PageCtlName>RevEMI</PageCtlName>    " & _
                        "<PageCtlCaption>Revised EMI</PageCtlCaption>  " & _
                    "</Table>" & _
                    "<Table>    " & _
                        "<PageCtlName>RevTenr</PageCtlName>    " & _
                        "<PageCtlCaption>Revised Tenure</PageCtlCaption>  " & _
                    "</Table> " & _
                    "<Table>    " & _
                        "<PageCtlName>RevROI</PageCtlName>    " & _
                        "<PageCtlCaption>Revised ROI</PageCtlCaption>  " & _
                    "</Table> " & _
                     "<Table>    " & _
                        "<PageCtlName>ExROI</PageCtlName>    " & _
                        "<PageCtlCaption>Existing ROI</PageCtlCaption>  " & _
                    "</Table> " & _
                    "<Table>    " & _
                        "<PageCtlName>ExTenr</PageCtlName>    " & _
                        "<PageCtlCaption>Existing Tenure</PageCtlCaption>  " & _
                    "</Table>" & _
                    "<Table>    " & _
                        "<PageCtlName>ExEMI</PageCtlName>    " & _
                        "<PageCtlCaption>Existing EMI</PageCtlCaption>  " & _
                    "</Table> " & _
                    "</DETAIL>")
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Receives one task name at a time from FnSplitTaskGrp's server pass, in the order the names
    ''' appear in evTaskName.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

End Class
