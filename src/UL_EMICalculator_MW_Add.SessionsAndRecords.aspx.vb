' Helper routines for the EMI calculator page: they manage hidden fields, ViewState and Session,
' and move the screen's data to and from the server. FnInitScrSessions keeps the MID|SCR|MPT|ACR
' values across postbacks, and FnVerifyChildPage records whether the page runs as a child screen.
' The SCR value prefixes the Session keys that FnGetItAction reads to restore key fields passed
' from another task. FnInitDataset builds dsFlds, which every data call first fills with
' FnAssignToDataset, serializes through objXmlMsg, sends to objOMan and reloads from the reply.
' Task-group rows returned in TBLOMTASK become client script through FnGetOMTaskGroup.
Option Explicit On

Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Xml
Imports TTHeader
Imports TTUtils
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Math
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System
Imports System.Data.SqlClient
Imports MS.Internal.Xml
Imports System.Web.UI.Page
Imports System.Xml.Serialization
Imports System.Xml.XPath
Imports TTLookup

Partial Public Class UL_EMICalculator_MW_Add
    Inherits System.Web.UI.Page

#Region "FUNCTIONS LIST"
    '**************************Common Code Starts Here *****************************
    ' This Region should contain General Functions
    '*******************************************************************************

    Private Function FnInitScrSessions()
        ' Rebuilds HdnPageQryStrVal as "MID|SCR|MPT|ACR". Each part takes the query string value
        ' when it is non-empty, otherwise the part FnRetPageHdnVal returns from the previous field
        ' content. For example, a request with MID=10 and ACR=X but no SCR or MPT gives "10|<old
        ' SCR>|<old MPT>|X".
        Dim strPgQryStrVal As String
        Try
            ' The old content is copied first because the hidden field is overwritten in place,
            ' and every fallback must read the value from before this rebuild.
            strPgQryStrVal = HdnPageQryStrVal.Value
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPgQryStrVal, FnPageQryStrVal.MID) & "|"
            End If
            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPgQryStrVal, FnPageQryStrVal.SCR) & "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPgQryStrVal, FnPageQryStrVal.MPT) & "|"
            End If
            If Not Request.QueryString("ACR") = "" Then
                ' ACR is the last part, so no trailing pipe is added.
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPgQryStrVal, FnPageQryStrVal.ACR)
            End If
            ' HdnStrTag is replaced only when the rebuilt ACR part is non-empty; otherwise it
            ' keeps its earlier value.
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) = "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads Checked through late binding, so any control that exposes Checked works. A control
    ''' without that member fails at run time, and the exception is rethrown. Returns "Y" for True
    ''' and "N" otherwise.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch 
            Throw 
        End Try
    End Function

    ''' <summary>
    ''' Only the exact text "Y" checks the control, so "y", "", Nothing or any other value leaves it
    ''' unchecked.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch 
            Throw 
        End Try
    End Function

    ''' <summary>
    ''' Turns DBNull into "" for "String" and into 0 for the listed numeric type names; the type
    ''' name is trimmed and compared case-insensitively. It then removes line breaks and trims, so a
    ''' DB value of "  ab&lt;CR&gt;&lt;LF&gt;cd " comes back as "abcd".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' The CR-LF pair is removed before the lone CR and LF characters, so every kind of
            ' line break disappears and the text on both sides is joined.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' If CHILD is absent, IsChildPage becomes False; "YES" makes it True and "NO" makes it False.
    ''' Any other value leaves IsChildPage as it was. The result is stored in ViewState so later
    ''' postbacks can read it.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            Else
                If Request.QueryString("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then
                    IsChildPage = False
                End If
            End If
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function
 
    'Retrive key fields from session if called from another task 
    Private Function FnGetItAction()
        Dim strScrSessionId As String
        Try
            ' Both Session entries are keyed by this screen's SCR value, and both must exist
            ' before anything is restored. The parent's toolbar action is written to evOprtnTag
            ' before ProcRetKeyFldValFrmSes runs, because that routine runs a toolbar action of
            ' its own.
            strScrSessionId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(strScrSessionId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strScrSessionId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strScrSessionId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrSessionId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    '*Function to call the OMTaskGroup.
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        ' Builds one FnTaskGroupsProp('id','enable','visible','readonly','rowhide','clear') call
        ' per TBLOMTASK row, separated by CR-LF. Flag values are lowercased, but the control id
        ' keeps its case. Rows with an empty CTLID are skipped, together with their focus value.
        ' When several rows name a focus control, each one calls SetFocus and the last is left in
        ' ViewState. With no usable rows the result stays Nothing.
        Dim StrOMTaskGroup, StrCtrlId, StrEnable, StrVisible, StrReadOnly, StrClearCtrl, StrFocusToCTrl As String
        Dim StrRowHide As String
        Dim intRwCnt As Integer
        Try
            For intRwCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intRwCnt)
                    StrCtrlId = ""
                    StrCtrlId = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    StrEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    StrVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    StrReadOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    StrRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    StrClearCtrl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    StrFocusToCTrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If StrCtrlId <> "" Then
                        StrOMTaskGroup &= "FnTaskGroupsProp('" & StrCtrlId & "','" _
                                                     & StrEnable & "','" & StrVisible & "','" & StrReadOnly _
                                                     & "','" & StrRowHide & "','" & StrClearCtrl & "')" & vbCrLf
                        If StrFocusToCTrl <> "" Then
                            ViewState("FocusToCtrl") = StrFocusToCTrl
                            SetFocus(StrFocusToCTrl)
                        End If
                    End If
                End With
            Next intRwCnt
            Return StrOMTaskGroup
        Catch
            Throw
        End Try
    End Function

    '* Function to call the OMTaskGroup from the Domain layer start the Task Group Management
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Dim StrOMTaskGroup As String
        Try
            StrOMTaskGroup = FnOMTaskGroupsProp(dsFlds)
            ' In VB a Nothing string compares equal to "", so an empty task list registers nothing
            ' and leaves ViewState("OMTaskGroup") unchanged.
            If Not StrOMTaskGroup = "" Then
                ' Both branches store the same script in ViewState. Only the flag passed to
                ' ProcRegStartOMTask differs, and it depends on whether the "OMTask" startup
                ' script is already registered on this page.
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds the first DETAIL/Table whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption inside xmlDoc, so the caller's document is changed. It returns ResValue on a
    ''' match and strCaptn otherwise. A ResValue of "" also counts as Nothing here, so an empty
    ''' resource value never replaces a caption.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim sFound As Boolean
        Try
            sFound = False
            If Not ResValue = Nothing Then
                Dim StrPath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim x As XmlNode = xmlDoc.SelectSingleNode(StrPath)
                If Not IsNothing(x) Then
                    Dim matches As XmlNodeList = x.ParentNode.SelectNodes("PageCtlCaption")
                    If matches.Count > 0 Then
                        matches.Item(0).InnerText = ResValue
                        sFound = True
                    End If
                End If
            End If
            If sFound = True Then Return ResValue Else Return strCaptn
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated "key|value" pairs. For example, "A|1,B|2" sets
    ''' Session("A")="1" and Session("B")="2". Empty entries and pairs with an empty key are
    ''' skipped. An entry with no "|" has no index 1, so it raises an error, which is rethrown.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Dim strOMSessionVal() As String
        Dim strSessPair() As String
        Dim sessCnt As Integer
        Try
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                strOMSessionVal = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For sessCnt = 0 To strOMSessionVal.Length - 1
                    If Not strOMSessionVal(sessCnt) = "" Then
                        ReDim strSessPair(2)
                        strSessPair = FnSplit(strOMSessionVal(sessCnt), "|")
                        If Not strSessPair(0) = "" Then
                            Session(strSessPair(0)) = strSessPair(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses VB Split, so an empty Value gives a one-element array holding "" rather than an empty
    ''' array.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            FnSplit = Split(Value, Splitter)
        Catch 
            Throw 
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case Else
            End Select
        Catch 
            Throw 
        End Try
    End Function

    ''' <summary>
    ''' Loads the XML text into a DataSet through objTdll.FnXMLToDS and sets every column of the
    ''' first table to Element mapping. GetXml then writes each of those columns as a child element.
    ''' Tables(0).DataSet is myDS itself, so the returned XML covers the whole DataSet. Blank or
    ''' whitespace-only input returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try
            If Not Trim(HdnCtlName) = "" Then
                Dim myDS As New DataSet
                Dim dtColumn As DataColumn
                myDS = objTdll.FnXMLToDS(HdnCtlName, "")
                For Each dtColumn In myDS.Tables(0).Columns
                    dtColumn.ColumnMapping = System.Data.MappingType.Element
                Next
                HdnCtlName = myDS.Tables(0).DataSet.GetXml
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function

    'Assign the Key fiels values from the session var to screen fields
    Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim strKeySplit() As String
        Dim c As Integer
        Try
            'The key fields values are assigned into the label controls 
            strKeySplit = Split(KeyWords, StrSeperator)
            For c = 3 To strKeySplit.Length - 1
                Select Case c
                    Case 4
                        LBLLoanAmount.Text = strKeySplit(4) & StrSeperator
                    Case 5
                        LBLRateofInterest.Text = strKeySplit(5) & StrSeperator
                    Case 6
                        LBLFrequency.Text = strKeySplit(6) & StrSeperator
                    Case 7
                        LBLStartDate.Text = strKeySplit(7) & StrSeperator

                End Select
            Next

            ' Part 2 selects the toolbar action. "C" is shown as "C" but runs as "M"; an empty
            ' part becomes "Z"; any other value runs as given. With fewer than three parts,
            ' ToolTxt is set to "Z" but FnToolbarActions is not called.
            If strKeySplit.Length > 2 Then
                Select Case strKeySplit(2)
                    Case "C"
                        ToolTxt.Value = strKeySplit(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strKeySplit(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch 
            Throw 
        End Try
    End Function

    ''' <summary>
    ''' Saves the first letter of the pending operation tag as Session("ParentPgAction"), with "G"
    ''' stored as "N". ViewState("OprtnTagTemp") takes priority over evOprtnTag; for example, "GET"
    ''' gives "N" and "U1" gives "U".
    ''' </summary>
    Function FnAsgnSessionVar()
        Try
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Restores Session("ParentPgAction") into ToolTxt and evOprtnTag, and copies the screen into
    ''' dsFlds before it dispatches on the action.
    ''' </summary>
    Function FnRetSessionVar()
        Try
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)

            FnAssignToDataset()

            Select Case ToolTxt.Value
                Case "G"
                    FnGHUToolBarAction("G", False)

                Case "H"
                    ' Both clear flags are set to False so that field values survive. Non-key
                    ' fields are shown and buttons are enabled directly, without calling
                    ' FnToolbarActions.
                    ViewState("ClrKeyFlds") = False
                    ViewState("ClrNonKeyFlds") = False

                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)

                Case "U"
                    Dim StrSesHduPkId() As String = {Nothing, Nothing, Nothing}
                    Dim StrMnuId As String
                    Dim strCtlIds As String
                    
                    StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
                    strCtlIds = ""
                    '******************************************************************************
                    ' This function will be used for  updating the Control Definition Versioning
                    '************************************************************************************
                    StrSesHduPkId = FnGetUnAuthorizedId(StrMnuId, strCtlIds)
                    If StrSesHduPkId(0) = "-1" Then
                        HDN_HDU_PK_ID.Value = StrSesHduPkId(1)
                    Else
                        HDN_HDU_PK_ID.Value = "-1"
                        ViewState("IsFromPostBack") = True
                    End If
                    FnToolbarActions(ToolTxt.Value, True)
                Case Else
                    FnToolbarActions(ToolTxt.Value, True)

            End Select
        Catch
            Throw
        End Try
    End Function

    Function FnSaveValues()
        Dim StrRtnVal() As String
        Try
            FnAssignToDataset()
            ' Every data call here follows the same order. Screen values go into dsFlds first,
            ' then evDateTime is stamped as the date in Global_asax.DateFormat, two spaces and the
            ' time of day (for example "<date>  14:03:27.1234567"). Only then is dsFlds
            ' serialized, so the request carries both.
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' Element 1 of the reply is XML that is parsed back into dsFlds and StrRtnErrMsg.
            ' Element 0 becomes the return value. FnExecuteTask runs only after dsFlds holds the
            ' reply data.
            StrRtnVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Function FnRetValues() As String
        Dim StrRtnVal() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' Same steps as FnSaveValues, but the request goes through FnFetchFrmDB.
            ' FnGetUnauthorised, FnGetHistoryValues and FnGetDraftValues have identical bodies, so
            ' what they fetch depends on the state of dsFlds and ColnEntVar when they are called.
            StrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Function FnGetUnauthorised() As String
        Dim StrRtnVal() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' Identical to FnRetValues; the request differs only through the operation tag and
            ' field values placed in dsFlds before the call.
            StrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Function FnGetHistoryValues() As String
        Dim StrRtnVal() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' Identical to FnRetValues; the history request differs only through the values
            ' already set in dsFlds.
            StrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Function FnGetDraftValues() As String
        Dim StrRtnVal() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' Identical to FnRetValues; the draft request differs only through the values already
            ' set in dsFlds.
            StrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Function FnDeleteValues() As String
        Dim StrRtnVal() As String
       
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' Same sequence as the fetch calls, but the request goes through FnDeleteFrmDB.
            StrRtnVal = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Function FnInitDataset()
        Dim objData As DataRow

        Dim objDataColsColl As DataColumnCollection
        Try
            ' Replaces any earlier dsFlds with a new DataSet named DETAIL. It has three tables,
            ' each with one row: TBLCONTROL for screen fields, TBLCONTROLDEF for HDU_PK_ID and
            ' TBLOMTASK for task-group settings.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("TBLCONTROL")
            objData = dsFlds.Tables("TBLCONTROL").NewRow
            ' The row is added before the columns, so every column added later starts as DBNull in
            ' that row. FnChkDBNull reads those as "", which means the placeholder TBLOMTASK row,
            ' with an empty CTLID, is skipped by FnOMTaskGroupsProp.
            dsFlds.Tables("TBLCONTROL").Rows.Add(objData)
            objDataColsColl = dsFlds.Tables("TBLCONTROL").Columns
            With objDataColsColl
                .Add("LoanAmount", Type.GetType("System.String"))
                .Add("RateofInterest", Type.GetType("System.String"))
                .Add("DurMon", Type.GetType("System.String"))
                .Add("DurDay", Type.GetType("System.String"))
                .Add("Frequency", Type.GetType("System.String"))
                .Add("ShowResult_GrdXml", Type.GetType("System.String"))
                .Add("ShowResult_TotXml", Type.GetType("System.String"))
                .Add("ShowResult_DelRows", Type.GetType("System.String"))
                ' This is the only non-string column; the rest, including dates and amounts, are
                ' held as text.
                .Add("ShowResult_GridRecCnt", Type.GetType("System.Int32"))
                .Add("Date", Type.GetType("System.String"))
                .Add("EMI", Type.GetType("System.String"))
                .Add("PrincipalDemand", Type.GetType("System.String"))
                .Add("InterestDemand", Type.GetType("System.String"))
                .Add("Balance", Type.GetType("System.String"))
                .Add("Close", Type.GetType("System.String"))
                .Add("DurYr", Type.GetType("System.String"))

            End With
            dsFlds.Tables.Add("TBLCONTROLDEF")
            objData = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objData)
            objDataColsColl = dsFlds.Tables("TBLCONTROLDEF").Columns
            With objDataColsColl
                .Add("HDU_PK_ID", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLOMTASK")
            objData = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(objData)
            objDataColsColl = dsFlds.Tables("TBLOMTASK").Columns
            With objDataColsColl
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
