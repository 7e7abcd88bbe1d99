' Holds the startup, session and object-manager plumbing for the add-mode detail form of account
' payouts. FnInitScrSessions rebuilds HdnPageQryStrVal as MID|SCR|MPT|ACR, and FnGetItAction uses
' its SCR part to find the parent's session keys. Those keys pass to ProcRetKeyFldValFrmSes, which
' fills the branch, product and account boxes and runs a toolbar action. Task-group rows from
' dsFlds become client script calls that are kept in ViewState. Each object-manager call runs
' FnAssignToDataset, stamps evDateTime, sends ColnEntVar and dsFlds as XML through objOMan, parses
' the reply back into them, returns its status part and runs FnExecuteTask.
#Region "Imports Directives"
Imports System
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Linq
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Linq
Imports System.Math
Imports System.Web.UI.Page
Imports System.Data.SqlClient
Imports System.Web.Mail
Imports System.Net.Mail
Imports WELNONOFRW.FRW
Imports TTBlk = WELNONOFRW.FRW.TTControls.TTTextblk
Imports TTCal = WELNONOFRW.FRW.TTControls.TTCalender
Imports TTCheck = WELNONOFRW.FRW.TTControls.TTCheckbox
Imports TTcombo = WELNONOFRW.FRW.TTControls.TTCombo
Imports TTGrid = WELNONOFRW.FRW.TTControls.TTGrid
Imports TTLbl = WELNONOFRW.FRW.TTControls.TTLabel
Imports TTMenu = WELNONOFRW.FRW.TTControls.TTMenu
Imports TTOptBtn = WELNONOFRW.FRW.TTControls.TTOptionButton
Imports TTimg = WELNONOFRW.FRW.TTControls.TTImage
Imports FRWWEB = WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTControls
Imports System.Drawing.Color
Imports System.Web.UI.WebControls.WebControl
Imports WELNONOFRW.FRW.TTDeveloper
Imports OM = WELNONO.OM_Loans.OM_AcctPayOuts
#End Region 'Imports Directives

'PURPOSE OF THE FORM: THIS FORM WILL BE USING WHILE GOING TO ADD MODE IN GRID 
Partial Public Class UL_AcctPayOutsDetl_Add
    Inherits System.Web.UI.Page
    'Manual Changes Begin

#Region "PAGE_INIT"

#Region "FUNCTION DEFINITIONS FOR POPULATING AND RETRIEVING XMLSTRING"

#Region "STARTUP FUNCTION"

    ''' <summary>
    ''' Each of the four parts comes from the query string when present, otherwise from the same
    ''' part of the previous hidden value. Other code reading HdnPageQryStrVal depends on these
    ''' lines running in this order, since that fixes the part order.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            'Checks for HDNPAGEQRYSTRVAL CONTENTS VALUE AND STORES THE FIRST MENUPAR VALUE OF THE PAGE.
            'Ex . CO101
            Dim StrTempPgQryStrVal As String = HdnPageQryStrVal.Value
            ' This is the only plain assignment; the next lines append with &=. The old value was
            ' copied to StrTempPgQryStrVal first because this line overwrites the hidden field it
            ' reads from.
            If Request.QueryString("MID") <> "" Then HdnPageQryStrVal.Value = Request.QueryString("MID") & "|" Else HdnPageQryStrVal.Value = FnRetPageHdnVal(StrTempPgQryStrVal, FnPageQryStrVal.MID) & "|"
            If Request.QueryString("SCR") <> "" Then HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|" Else HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrTempPgQryStrVal, FnPageQryStrVal.SCR) & "|"
            If Request.QueryString("MPT") <> "" Then HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|" Else HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrTempPgQryStrVal, FnPageQryStrVal.MPT) & "|"
            ' ACR is the last part and gets no trailing separator.
            If Request.QueryString("ACR") <> "" Then HdnPageQryStrVal.Value &= Request.QueryString("ACR") Else HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrTempPgQryStrVal, FnPageQryStrVal.ACR)
            ' HdnStrTag changes only when ACR is non-empty; otherwise it keeps whatever value it
            ' held before.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "CHECKBOX VALUE RETURN FUNCTION"

    ''' <summary>
    ''' Ctrl is late-bound, so any object without a Checked property fails at run time and the
    ''' exception is rethrown.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then Return "Y" Else : Return "N"
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION TO SET CHECKBOX VALUE"

    ''' <summary>
    ''' Any value other than "Y", including "" or "N", leaves the control unchecked.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then Ctrl.Checked = True Else : Ctrl.Checked = False
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION FOR REPLACE DBNULL AND EMPTY STRING"

    ''' <summary>
    ''' DBNull becomes "" for String and 0 for the integer and Double types; the type name is
    ''' matched after trimming, case-insensitively. Every CR and LF is then removed and the result
    ''' trimmed. For example, " ab" &amp; vbCrLf &amp; "cd " returns "abcd", and a DBNull Int32
    ''' returns "0".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION FOR CHECKING THE PAGE IS CHILD OR NOT"

    ''' <summary>
    ''' With no CHILD parameter the flag is False, with YES it is True and with NO it is False. Any
    ''' other value leaves IsChildPage as it was. The result is kept in ViewState for later
    ''' postbacks.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString("CHILD") Is Nothing Then IsChildPage = False
            If Request.QueryString("CHILD") = "YES" Then IsChildPage = True
            If Request.QueryString("CHILD") = "NO" Then IsChildPage = False
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION TO HANDLE THE TOOLBAR ACTIONS FROM THE CHILD WINDOW"

    ''' <summary>
    ''' HdnPageQryStrVal must already be rebuilt by FnInitScrSessions, because the screen ID taken
    ''' from it prefixes both session keys. Nothing happens unless both the PrntTlBarAXN and the
    ''' CALLED entries exist.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not (Session(StrScrId & "PrntTlBarAXN") Is Nothing) Then
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION TO HANDLE SERVER TASKGROUPS"

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim MyStr As String
            ' A missing TBLOMTASK table gives Nothing here, so the loop raises and the error is
            ' rethrown.
            For i As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").Rows(i)
                Dim StrCtlID As String = "", StrEnabled As String, StrVisible As String, StrReadOnly As String, StrTagName As String, _
                        StrClearCtl As String, StrFocustoCtrl As String
                StrCtlID = Trim(FnChkDBNull(dr("CTLID"), "String"))
                StrEnabled = LCase(Trim(FnChkDBNull(dr("ENABLE"), "String")))
                StrVisible = LCase(Trim(FnChkDBNull(dr("VISIBLE"), "String")))
                StrReadOnly = LCase(Trim(FnChkDBNull(dr("READONLY"), "String")))
                StrTagName = LCase(Trim(FnChkDBNull(dr("ROWHIDE"), "String")))
                StrClearCtl = LCase(Trim(FnChkDBNull(dr("CLEARCTL"), "String")))
                StrFocustoCtrl = Trim(FnChkDBNull(dr("FOCUSTOCTRL"), "String"))
                ' Rows with a blank CTLID are skipped. Each kept row appends one call followed by
                ' CRLF. For example, CTLID TXTAcctID with ENABLE "N" and VISIBLE "Y" gives
                ' FnTaskGroupsProp('TXTAcctID','n','y','','','').
                If StrCtlID <> "" Then
                    MyStr = MyStr & "FnTaskGroupsProp('" & StrCtlID & "','" & StrEnabled & "','" & StrVisible & "','" & StrReadOnly _
                    & "','" & StrTagName & "','" & StrClearCtl & "')" & vbCrLf
                    ' FOCUSTOCTRL is not lowercased, and when several rows carry it, the last
                    ' non-blank one wins.
                    If StrFocustoCtrl <> "" Then ViewState("FocusToCtrl") = StrFocustoCtrl
                End If
            Next
            ' MyStr stays Nothing when no row qualifies, and callers compare that as equal to "".
            Return MyStr
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The script is saved in ViewState in both branches. The second argument to ProcRegStartOMTask
    ''' tells it whether a startup script keyed OMTask is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim MyTaskStr As String = FnOMTaskGroupsProp(dsFlds)
            If MyTaskStr <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = MyTaskStr
                    ProcRegStartOMTask(MyTaskStr, False)
                Else
                    ViewState("OMTaskGroup") = MyTaskStr
                    ProcRegStartOMTask(MyTaskStr, True)
                End If
                ' FocusToCtrl lives in ViewState, so a value set in an earlier request still moves
                ' focus here. An empty value does not.
                If ViewState("FocusToCtrl") <> Nothing Then SetFocus(CStr(ViewState("FocusToCtrl")))
            End If
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION FOR GETTING THE MASTER DESCRIPTION"

    ''' <summary>
    ''' The matching DETAIL/Table element's first PageCtlCaption is overwritten in xmlDoc itself. An
    ''' empty ResValue counts as Nothing in VB, so it skips the lookup and the function returns
    ''' strCaptn.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim IsNodeFound As Boolean
        Try
            IsNodeFound = False
            If ResValue <> Nothing Then
                Dim strXpath = "DETAIL/Table[PageCtlName='" + StrName + "']/PageCtlName"
                Dim xNode As XmlNode = xmlDoc.SelectSingleNode(strXpath)
                If Not IsNothing(xNode) Then
                    Dim nl As XmlNodeList = xNode.ParentNode.SelectNodes("PageCtlCaption")
                    If (nl.Count > 0) Then
                        nl.Item(0).InnerText = ResValue
                        IsNodeFound = True
                    End If
                End If
            End If
            If IsNodeFound Then Return ResValue Else Return strCaptn
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION TO MANIPULATE UPDATE/WATCHLIST ACTIONS AFTER RESPONSE FROM OM FUNCTION"

    ''' <summary>
    ''' evOMSessionValue holds comma-separated key|value pairs. For example,
    ''' "BrID_LON|001,AcctID_LON|55" sets Session("BrID_LON") to "001" and Session("AcctID_LON") to
    ''' "55".
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim dsValues() As String, i As Integer
                dsValues = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For i = 0 To dsValues.Length - 1
                    If dsValues(i) <> "" Then
                        Dim strValuesSpl(2) As String
                        ' The split replaces the declared array. An entry without "|" has no
                        ' second element, so the index raises and is rethrown; text after a second
                        ' "|" is ignored.
                        strValuesSpl = FnSplit(dsValues(i), "|")
                        If strValuesSpl(0) <> "" Then Session(strValuesSpl(0)) = strValuesSpl(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION TO SPLIT VALUES"

    ''' <summary>
    ''' Uses the VB Split, so an empty Value gives a one-element array holding "".
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim dsValues() As String
            'Common routine to spilt value
            dsValues = Split(Value, Splitter)
            Return dsValues
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION TO INVOKE CONTROL SPECIFIC TASKS"

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' The Select has no Case branches, so every CtlID falls through with no effect.
            Select Case CtlID
            End Select
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION TO SHOW MODIFY / UNAUTHORISED STATUS IF RECORD MODIFIED"

    ''' <summary>
    ''' HdnDynTlBrChange and ViewState DynTlBar hand a pending "action#..." value back and forth. A
    ''' normal call moves it into ViewState when its action differs from ToolTxt. An error-message
    ''' call moves it back to the hidden field once the actions match.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim strModifyReqArr() As String
                    strModifyReqArr = Split(HdnDynTlBrChange.Value, "#")
                    If strModifyReqArr(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim strModifyReqArr() As String
                    strModifyReqArr = Split(ViewState("DynTlBar"), "#")
                    If strModifyReqArr(0) = ToolTxt.Value Then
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
#Region "FUNCTION TO BIND XML WITH CAPTIONS"

    'Function to remove attributes from Dataset XML (To avoid capacity problem of javascript)
    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        ' Only the first table's columns are remapped to elements, so GetXml writes them as child
        ' elements instead of attributes. A blank or whitespace-only input returns "".
        Try
            If Trim(HdnCtlName) <> "" Then
                Dim objDs As New DataSet
                objDs = objTdll.FnXMLToDS(HdnCtlName, "")
                For Each objDc As DataColumn In objDs.Tables(0).Columns
                    objDc.ColumnMapping = MappingType.Element
                Next
                ' Tables(0).DataSet is objDs itself, so the XML covers the whole dataset.
                HdnCtlName = objDs.Tables(0).DataSet.GetXml
            Else : HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function

#End Region
#End Region

#End Region

#Region "FUNCTION FOR RETREVING KEY FIELD VALUE FROM PARENT PAGE SESSION VARABLE"

    ''' <summary>
    ''' The key is split on StrSeperator. Parts 3, 4 and 5 fill branch, product and account, and the
    ''' loop bound means a shorter key fills fewer boxes. Part 2 selects the action.
    ''' </summary>
    Function ProcRetKeyFldValFrmSes(ByVal [KeyWords] As String)
        Try
            Dim ArrKeyVal() As String, intCtr As Integer
            ArrKeyVal = Split([KeyWords], StrSeperator)
            Dim intLmtVal As Integer = ArrKeyVal.Length - 1
            For intCtr = 3 To intLmtVal
                Select Case intCtr
                    Case 3 : TXTBrID.Text = ArrKeyVal(3)
                    Case 4 : TXTPrdID.Text = ArrKeyVal(4)
                    Case 5 : TXTAcctID.Text = ArrKeyVal(5)
                End Select
            Next
            If ArrKeyVal.Length > 2 Then
                Select Case ArrKeyVal(2)
                    ' A "C" key keeps "C" in ToolTxt but runs the "M" toolbar action.
                    Case "C"
                        ToolTxt.Value = ArrKeyVal(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = ArrKeyVal(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' A key with no action part sets "Z" but runs no toolbar action.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "FUNCTION FOR ASSIGNING ASSIGNING SESSION VARIABLE TO ViewState variable"

    ''' <summary>
    ''' The first character of ViewState OprtnTagTemp is used when it is set, otherwise that of
    ''' evOprtnTag, and "G" is stored as "N". An empty OprtnTagTemp counts as Nothing and falls back
    ''' to evOprtnTag.
    ''' </summary>
    Function FnAsgnSessionVar()
        Try
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(ViewState("OprtnTagTemp"), 1) = "G" Then Session("ParentPgAction") = "N" Else Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then Session("ParentPgAction") = "N" Else Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
            End If
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION FOR RETRIEVING VALUES SAVED IN ANOTHER PAGE DURING CHILD CALLS"

    ''' <summary>
    ''' Key fields come back from the _LON session entries. The action is ParentPgAction, the value
    ''' FnAsgnSessionVar stores, unless the screen type is V.
    ''' </summary>
    Function FnRetSessionVar()
        Try
            TXTBrID.Text = Session("BrID_LON")
            TXTPrdID.Text = Session("PrdID_LON")
            TXTAcctID.Text = Session("AcctID_LON")
            If StrScrType = "V" Then ToolTxt.Value = "V" Else ToolTxt.Value = Session("ParentPgAction")
            ' evOprtnTag is updated before FnAssignToDataset, so the dataset carries the restored
            ' action.
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
            Select Case ToolTxt.Value
                Case "G" : FnGHUToolBarAction("G", False)
                ' H shows the non-key fields and enables the buttons directly, without calling
                ' FnToolbarActions.
                Case "H"
                    ViewState("ClrKeyFlds") = False
                    ViewState("ClrNonKeyFlds") = False
                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)
                Case "U"
                    Dim StrMenuTag As String
                    Dim strArr(2) As String
                    StrMenuTag = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
                    ' The lookup key is "branch|product|account". A first element of "-1" puts the
                    ' second element into HDN_HDU_PK_ID; any other result stores "-1" and marks
                    ' IsFromPostBack.
                    strArr = FnGetUnAuthorizedId(StrMenuTag, TXTBrID.Text & "|" & TXTPrdID.Text & "|" & TXTAcctID.Text)
                    If strArr(0) = "-1" Then
                        HDN_HDU_PK_ID.Value = strArr(1)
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

#End Region
#Region "OBJECTMANAGER FUNCTIONS"

    ''' <summary>
    ''' The return value is the status part of the reply. By the end, ColnEntVar and dsFlds have
    ''' been rewritten from the reply XML, before FnExecuteTask runs.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then the TimeSpan text,
            ' for example 14:05:09.1234567.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim dsValues() As String
            ' objOMan answers with an array: element 0 is the status and element 1 is the reply
            ' XML.
            dsValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(dsValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = dsValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#Region "FUNCTION TO PROCESS RECORD RETRIEVAL"

    ''' <summary>
    ''' Same sequence as FnSaveValues, but through FnFetchFrmDB.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim dsValues() As String
            dsValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(dsValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = dsValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION FOR GETTING UNAUTHORISED VERSIONS"

    ''' <summary>
    ''' Same body as FnRetValues. Any difference in the request comes only from values already in
    ''' ColnEntVar and dsFlds.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim dsValues() As String
            dsValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(dsValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = dsValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION TO PROCESS HISTORY RECORDS"

    ''' <summary>
    ''' Same fetch sequence as FnRetValues, through FnFetchFrmDB.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim dsValues() As String
            dsValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(dsValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = dsValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION TO PROCESS DRAFT RETRIEVAL"

    ''' <summary>
    ''' Same fetch sequence as FnRetValues. The draft request differs only through the values
    ''' already held in dsFlds.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim dsValues() As String
            dsValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(dsValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = dsValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "FUNCTION FOR DELETING PROCESSES"

    ''' <summary>
    ''' Same sequence as FnSaveValues, but sent through FnDeleteFrmDB.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim dsValues() As String
            dsValues = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(dsValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = dsValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#End Region
    'Manual Changes End

End Class
