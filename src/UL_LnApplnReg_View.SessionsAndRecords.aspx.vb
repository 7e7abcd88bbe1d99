Imports System.Xml
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Math
Imports System.Drawing.Color
Imports OM_LOANS.OM_Loans
Imports DAL_LOANS.DAL_Loans
Imports ClosedXML
Imports ClosedXML.Excel
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports WELNONOFRW.FRW
Imports TTDateWeb.TTDate
Imports System.Web.Hosting.HostingEnvironment
Imports TTtext.FRW

Partial Public Class UL_LnApplnReg_View
    Inherits System.Web.UI.Page

#Region "CLASSDECLARATIONS"
#End Region
#Region "GENERALPURPOSEVARIABLES"
#End Region
#Region "INITANIZE SESSION"
    ''' <summary>
    ''' Builds HdnPageQryStrVal as four pipe-separated parts in the order MID, SCR, MPT, ACR. Each
    ''' part comes from the query string when it is present and non-empty. Otherwise it comes from
    ''' what FnRetPageHdnVal reads out of the previous hidden value, so the parts survive postbacks
    ''' whose URL no longer carries them.
    ''' </summary>
    Private Function FnInitScrSessions() As Object
        Try
            ' The old value is copied first because the hidden field is rebuilt piece by piece
            ' below, and reading it afterwards would return a half-built string.
            Dim LocHidVal As String
            LocHidVal = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(LocHidVal, FnPageQryStrVal.MID) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(LocHidVal, FnPageQryStrVal.SCR) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(LocHidVal, FnPageQryStrVal.MPT) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                ' ACR is the last part and gets no trailing pipe, so the finished value has
                ' exactly three separators.
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(LocHidVal, FnPageQryStrVal.ACR)
            End If
            ' HdnStrTag is only overwritten when the resolved ACR part is non-empty; otherwise its
            ' earlier value is kept.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "FUNCTION TO RETURN BOOLEAN VALUE CONTROL"
    ''' <summary>
    ''' Reads Checked through late binding, so any control exposing that property works; a control
    ''' without it raises at run time and the error is rethrown. Returns "Y" or "N".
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
#End Region
#Region " To save boolean value to xml custom fields"
    ''' <summary>
    ''' Inverse of FnRtnBlnValue: only the exact string "Y" checks the control, so "y", "" or
    ''' Nothing all uncheck it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String) As Object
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
#End Region
#Region "CONVERT VALUE DB NULL TO ACTUAL DATA TYPE VALUE"
    ''' <summary>
    ''' The type name is matched trimmed and case-insensitively. A DBNull becomes "" for "String" or
    ''' 0 for the numeric names, and the result is then returned as trimmed text with every line
    ''' break removed, so 0 comes back as "0".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) = True Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) = True Then strValue = 0
            End Select
            ' CRLF pairs are removed before lone CR and LF, and nothing replaces them, so "a" &
            ' vbCrLf & "b" becomes "ab".
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "FUNCTION TO VERIFY CHILD PAGE "
    ''' <summary>
    ''' If CHILD is absent, IsChildPage becomes False; "YES" sets True and "NO" sets False. Any
    ''' other value leaves IsChildPage as it was, and the result is then kept in ViewState for later
    ''' postbacks.
    ''' </summary>
    Private Function FnVerifyChildPage() As Object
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
            Me.ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Get Action On Parent Call"
    ''' <summary>
    ''' Session keys are prefixed with the screen id from the SCR part. The parent toolbar action is
    ''' applied only when both the PrntTlBarAXN and CALLED entries exist. It is written to
    ''' evOprtnTag, and the CALLED keyword string is then unpacked by ProcRetKeyFldValFrmSes.
    ''' </summary>
    Private Function FnGetItAction() As Object
        Try
            Dim StrScrId As String
            Dim ActTag As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(StrScrId & "PrntTlBarAXN") IsNot Nothing Then
                If Session(StrScrId & "CALLED") IsNot Nothing Then
                    ActTag = Session(StrScrId & "PrntTlBarAXN")
                    FnChangeColValues("evOprtnTag", ActTag)
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "GENERATE OM JQUERY FUNCTION"
    ''' <summary>
    ''' Emits one FnTaskGroupsProp call per TBLOMTASK row with a non-blank CTLID, one call per line.
    ''' The enable, visible, read-only, row-hide and clear flags are lower-cased, but the focus
    ''' target keeps its case. When no row qualifies, the result is Nothing, which VB string
    ''' comparison treats as equal to "".
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim intCntr As Integer
            Dim rowCur As DataRow
            Dim CtlID As String
            Dim StrScript As String
            Dim StrClear As String
            Dim StrFcs As String
            Dim StrEnab As String
            Dim StrVisb As String
            Dim StrReadOnly As String
            Dim StrRowHide As String

            For intCntr = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                rowCur = dsFlds.Tables("TBLOMTASK").Rows(intCntr)
                CtlID = ""
                CtlID = Trim(FnChkDBNull(rowCur.Item("CTLID"), "String"))
                StrEnab = LCase(Trim(FnChkDBNull(rowCur.Item("ENABLE"), "String")))
                StrVisb = LCase(Trim(FnChkDBNull(rowCur.Item("VISIBLE"), "String")))
                StrReadOnly = LCase(Trim(FnChkDBNull(rowCur.Item("READONLY"), "String")))
                StrRowHide = LCase(Trim(FnChkDBNull(rowCur.Item("ROWHIDE"), "String")))
                StrClear = LCase(Trim(FnChkDBNull(rowCur.Item("CLEARCTL"), "String")))
                StrFcs = Trim(FnChkDBNull(rowCur.Item("FOCUSTOCTRL"), "String"))
                If CtlID <> "" Then
                    StrScript += "FnTaskGroupsProp('" & CtlID & "','" & StrEnab & "','" & StrVisb & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClear & "')" & vbCrLf
                    ' Each later row with a focus target overwrites the earlier one, so the last
                    ' non-blank FOCUSTOCTRL wins.
                    If StrFcs <> "" Then Me.ViewState("FocusToCtrl") = StrFcs
                End If
                rowCur = Nothing
            Next
            Return StrScript
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "GENERATE OM JQUERY FUNCTION CHANGES"
    ''' <summary>
    ''' Builds the script and keeps it in ViewState("OMTaskGroup"). It then registers the script,
    ''' passing True when the "OMTask" startup script already exists on the page, so an existing
    ''' registration is handled rather than duplicated.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strStartupScript As String
            strStartupScript = FnOMTaskGroupsProp(dsFlds)
            If strStartupScript <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    Me.ViewState("OMTaskGroup") = strStartupScript
                    ProcRegStartOMTask(strStartupScript)
                Else
                    Me.ViewState("OMTaskGroup") = strStartupScript
                    ProcRegStartOMTask(strStartupScript, True)
                End If
                'Handle focus
                If Me.ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(Me.ViewState("FocusToCtrl"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Function to change the Caption"
    ''' <summary>
    ''' Finds the DETAIL/Table element whose PageCtlName equals StrName and writes ResValue into its
    ''' first PageCtlCaption, changing xmlDoc in place. For example, StrName "TXTBrID" with a
    ''' matching row returns ResValue; if no row or caption node matches, strCaptn comes back
    ''' unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim strCaptnName, StrXmlCaptn As String
            Dim xmlNdList As XmlNodeList
            Dim xmlNd As XmlNode
            Dim blnStatus As Boolean

            blnStatus = False
            ' Comparing a string to Nothing in VB is also true for "", so an empty resource value
            ' falls back to strCaptn as well.
            If Not ResValue = Nothing Then
                strCaptnName = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNd = xmlDoc.SelectSingleNode(strCaptnName)
                If Not IsNothing(xmlNd) Then
                    xmlNdList = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdList.Count > 0 Then
                        xmlNdList.Item(0).InnerText = ResValue
                        blnStatus = True
                    End If
                End If
            End If
            If blnStatus = True Then
                Return ResValue
            Else
                FnAsgnCaptn = strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Session values from onfocusout"
    ''' <summary>
    ''' evOMSessionValue holds comma-separated "key|value" pairs; for example, "A|1,,B|2" sets
    ''' Session("A") to "1" and Session("B") to "2". Empty entries and entries with an empty key are
    ''' skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM() As Object
        Try
            Dim StrVal(), AssgnVal() As String
            Dim intCount, intCounter As Integer
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                StrVal = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For intCount = 0 To StrVal.Length - 1
                    If StrVal(intCount) <> "" Then
                        ReDim AssgnVal(2)
                        AssgnVal = FnSplit(StrVal(intCount), "|")
                        If AssgnVal(0) <> "" Then Session(AssgnVal(0)) = AssgnVal(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region " Function to split list"
    ''' <summary>
    ''' Uses the VB Split function, so splitting "" yields a single empty element rather than an
    ''' empty array.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim ArrValue() As String
            ArrValue = Split(Value, Splitter)
            Return ArrValue
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "SpecialTaskonCtlFocus"
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Dim StrRtn As String
            StrRtn = CtlID
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Check Whether Record Modified or Not"
    ''' <summary>
    ''' The first "#"-separated segment of a pending toolbar change is compared with the current
    ''' ToolTxt action. On a normal call, a change whose action differs is parked in
    ''' ViewState("DynTlBar") and the hidden field is cleared. When called from an error message, a
    ''' parked change whose action matches ToolTxt is put back into the hidden field. For example,
    ''' "M#…" is parked while ToolTxt is "A" and restored once ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim StrTag() As String
            Dim SesStrTag() As String

            If Not IsFrmErrMsg Then
                If Not HdnDynTlBrChange.Value = "" Then
                    StrTag = Split(HdnDynTlBrChange.Value, "#")
                    If Not StrTag(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    SesStrTag = Split(ViewState("DynTlBar"), "#")
                    If SesStrTag(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Clean XML For SkipLevel"
    ''' <summary>
    ''' Only the first table's columns are switched to element mapping, so its fields serialize as
    ''' child elements instead of attributes. GetXml still writes the whole DataSet. Blank input
    ''' returns "" without parsing.
    ''' </summary>
    Private Function FnChangeAttrib(ByVal HdnCtlName As String) As String
        Try
            If Not Trim(HdnCtlName) = "" Then
                Dim dsTemp As DataSet
                Dim DataColumn As DataColumn
                dsTemp = New DataSet
                dsTemp = objTdll.FnXMLToDS(HdnCtlName)
                For Each DataColumn In dsTemp.Tables(0).Columns
                    DataColumn.ColumnMapping = System.Data.MappingType.Element
                Next
                HdnCtlName = dsTemp.Tables(0).DataSet.GetXml()
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Redirecting Session Detail Section"
    ''' <summary>
    ''' KeyWords is split on StrSeperator: part 2 is the action, and parts 3, 4 and 5 go to TXTBrID,
    ''' TXTPrdID and TXTLANo. The loop stops at the last part, so a shorter list leaves the
    ''' remaining fields untouched, and parts past index 5 are ignored.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim intCount, intLastIdx As Integer
            Dim StrKeyWords() As String
            StrKeyWords = Split(KeyWords, StrSeperator)
            intLastIdx = StrKeyWords.Length - 1
            Dim ToolBrChng() As String
            Dim StrAction As String
            For intCount = 3 To intLastIdx
                Select Case intCount
                    Case 3
                        TXTBrID.Text = StrKeyWords(3)
                    Case 4
                        TXTPrdID.Text = StrKeyWords(4)
                    Case 5
                        TXTLANo.Text = StrKeyWords(5)
                End Select
            Next
            ' "C" is shown in ToolTxt but drives toolbar action "M". An empty action becomes "Z".
            ' With fewer than three parts, ToolTxt is set to "Z" without calling FnToolbarActions.
            If StrKeyWords.Length > 2 Then
                StrAction = StrKeyWords(2)
                Select Case StrAction
                    Case "C"
                        ToolTxt.Value = StrKeyWords(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrKeyWords(2)          'Z,M,V,S,A accordingly the action performed by invoking page
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "GET SESSION VARIABLES"
    ''' <summary>
    ''' Takes the first character of ViewState("OprtnTagTemp") when it is set, else of evOprtnTag,
    ''' and maps "G" to "N". For example, "GX" stores "N" and "MOD" stores "M" in
    ''' Session("ParentPgAction"), which FnRetSessionVar reads back.
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            If Me.ViewState("OprtnTagTemp") <> Nothing Then
                If Left(Me.ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(Me.ViewState("OprtnTagTemp"), 1)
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
#End Region
#Region "SET Values TO DataSet And SEND Till Processing Area"
    ''' <summary>
    ''' A screen of type "V" always gets action "V"; any other screen takes the action
    ''' FnAsgnSessionVar left in session. The action is written to evOprtnTag before
    ''' FnAssignToDataset runs, so the dataset carries it.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Control values are copied into dsFlds first so the request carries them. evDateTime is
    ''' stamped as the date in Global_asax.DateFormat, two spaces, then the time of day, e.g.
    ''' "14:05:09.1234567". The serialized message goes to FnSetToDB; element 1 of the reply is
    ''' parsed back into ColnEntVar and dsFlds, and element 0 is returned as the status before
    ''' FnExecuteTask(False) runs.
    ''' </summary>
    Public Function FnSaveValues() As Object
        Dim StrStatus() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString())
            StrStatus = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same steps as FnSaveValues but through FnFetchFrmDB. What is fetched depends only on what
    ''' dsFlds already holds, such as evOprtnTag.
    ''' </summary>
    Public Function FnRetValues() As String
        Dim StrStatus() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString())
            StrStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Identical to FnRetValues. The steps are the same, so any difference in the result comes from
    ''' the dataset contents set before the call.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Dim StrStatus() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString())
            StrStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Identical fetch sequence to FnRetValues, with the reply parsed back into dsFlds and its
    ''' status returned.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Dim StrStatus() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString())
            StrStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Identical fetch sequence to FnRetValues, with the reply parsed back into dsFlds and its
    ''' status returned.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Dim StrStatus() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString())
            StrStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same sequence as FnSaveValues, but the message is sent to FnDeleteFrmDB, and the reply is
    ''' still parsed back into dsFlds.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Dim StrStatus() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString())
            StrStatus = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region
End Class
