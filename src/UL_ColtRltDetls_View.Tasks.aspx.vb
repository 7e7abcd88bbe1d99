' Turns a pipe-delimited list of task codes into both browser-side and server-side work, supplies
' the page's control captions as a fixed XML string, and copies parent-screen identifiers into
' objOMan for child pages. FnExecuteTask reads the task list and keeps it in ViewState under
' "ScrTaskName". It then hands that list twice to FnSplitTaskGrp: once to build a JavaScript block
' of FnExecuteTasks calls, and once to route each code to FnExeCuteServerTasks, before
' AsgnEntColintoStorage runs. FnAsgnPrntValToOMProp reads Session("PrntIDs") and a DataSet kept in
' Session under the parent screen ID plus "DsFlds". Every method here wraps its body in Try with a
' bare rethrow, so errors reach the caller unchanged.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Data.SqlTypes
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports System.Data.OleDb
Imports TTSks.BS.MessageCatalogue
Imports Microsoft.VisualBasic
Imports Infragistics.WebUI.UltraWebGrid
Imports TTDataAccess.DataAccess
Imports TTDataAccess.MainDB
Imports TTDataAccess.DBUtils
Imports TTDataAccessLayer.DAOFactory
Imports TTDataAccessLayer.ADODB.ADOFactory
Imports TTDataAccessLayer.SqlDBFactory.SqlDBFactory
Imports TTDataAccessLayer.OraDBFactory.OraDBFactory
Imports TTDataAccessLayer.ADDSDBFactory.ADDSDBFactory
Imports TTDataAccessLayer.IDBFactory
Imports Infragistics.WebUI.UltraWebGrid.ExcelExport
Imports Infragistics.WebUI.UltraWebToolbar
Imports Microsoft.Win32
Imports TTDateWeb.DateValidations
Imports TTText.TextControls
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports ClosedXML.Excel
Imports System.ComponentModel
Imports System.Web.Configuration
Imports TTDAConfiguration.ApplConfigurations
Imports System.Security.Cryptography

Partial Public Class UL_ColtRltDetls_View
    Inherits System.Web.UI.Page

#Region "     Standard Part for Single Factor Authentication           "

    'Define Form for the attribute Properties

#Region " Task"
    ''' <summary>
    ''' FnName chooses between two jobs. With a non-empty FnName it returns a script fragment with
    ''' one call per pipe-separated item. With an empty FnName it never assigns its return value and
    ''' instead runs FnExeCuteServerTasks once per item, in list order. Example: Value
    ''' "TSK_AM|TSK_PS" with FnName "FnExecuteTasks" yields
    ''' "FnExecuteTasks('TSK_AM');FnExecuteTasks('TSK_PS');".
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            ' Split keeps empty pieces, so a doubled or trailing pipe yields an empty item. That
            ' item still produces a call such as FnExecuteTasks('') on the client path, or a
            ' dispatch of an empty code on the server path.
            Dim vararray() As String = Split(Value, "|")
            Dim MaxVal, i As Integer
            MaxVal = vararray.Length() - 1
            ' The loop runs from 0 to Length - 1, so a value with no pipe gives exactly one item
            ' and one call.
            For i = 0 To MaxVal
                If FnName <> "" Then
                    ' The accumulator starts as the function's own unassigned return value, which
                    ' VB concatenation treats as an empty string, so the first item begins the
                    ' fragment. Each item is placed between single quotes exactly as it appears in
                    ' the list.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & vararray(i) & "');"
                Else
                    ' Each item goes to the dispatcher in the same order the client calls were
                    ' built, one call per item.
                    FnExeCuteServerTasks(vararray(i))
                End If
            Next

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace; the Try
            ' adds no handling of its own.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Entry point that runs the screen's configured tasks on both sides. IsFromPB only decides
    ''' which key the startup script is registered under; the task list, the server dispatch and the
    ''' storage step are the same either way.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' The task list is stored in the page's view state before use. This means the client
            ' pass and the server pass below read the same value, and it survives postbacks under
            ' the "ScrTaskName" key.
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            ' An empty task list skips the script, the server dispatch and AsgnEntColintoStorage
            ' altogether.
            If Me.ViewState("ScrTaskName") <> "" Then
                ' Builds one script block from the client pass; for "TSK_STK" it becomes <SCRIPT
                ' language='javascript'>FnExecuteTasks('TSK_STK');</SCRIPT>. The tags are added
                ' here because RegisterStartupScript writes the string into the page as given.
                Dim vbScr As String = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(CStr(Me.ViewState("ScrTaskName")), "FnExecuteTasks") & "</SCRIPT>"
                ' RegisterStartupScript ignores a second registration under a key already used in
                ' the same request. The two keys therefore let a call with IsFromPB True still
                ' emit its block after a normal call has already registered "ExecuteTask".
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", vbScr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", vbScr)
                End If
                ' This second pass uses an empty function name, so its return value is discarded
                ' and it only runs the server dispatch for each task code.
                FnSplitTaskGrp(CStr(Me.ViewState("ScrTaskName")), "")
                ' Runs only after both passes, and only when a task list was present.
                AsgnEntColintoStorage()
            End If
        Catch
            ' Rethrows unchanged, so a failure in either pass or in the storage step reaches the
            ' caller; any script already registered stays registered.
            Throw
        End Try
    End Function

#End Region


#Region " XML ForCaption "

    ''' <summary>
    ''' Returns a constant XML document whose DETAIL root holds one Table element per page control,
    ''' each pairing PageCtlName with the caption text shown for it. The string depends on no page
    ''' state, so every call returns the same text. Several names carrying a suffix share the
    ''' caption of their base name; for example, every Coll_ID_LON_ entry shows Coll_ID. Some
    ''' entries use the control name itself as the caption.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            ' The result is one concatenated literal with no check of its shape, so any edit must
            ' keep each Table element closed and inside DETAIL. If read into a DataSet, the
            ' repeated Table elements with two child elements form rows of a table named Table
            ' with columns PageCtlName and PageCtlCaption.
            FnXMLforCaption = "<DETAIL>  " & _
            "<Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>AcctID_FK</PageCtlName>    <PageCtlCaption>AcctID_FK</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Area</PageCtlName>    <PageCtlCaption>Area</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ArticleDesc</PageCtlName>    <PageCtlCaption>Article Description </PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ArticleType</PageCtlName>    <PageCtlCaption>Article Type</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ArticleValue</PageCtlName>    <PageCtlCaption>Article Value</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>AssetType</PageCtlName>    <PageCtlCaption>Asset Type</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>AssNotedDate</PageCtlName>    <PageCtlCaption>Assignment Noted Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>AuditorName</PageCtlName>    <PageCtlCaption>Advocate Code</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>AUTOMOBILES</PageCtlName>    <PageCtlCaption>AUTOMOBILES</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch D</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>BrID_FK</PageCtlName>    <PageCtlCaption>BrID_FK</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>BusnsDate</PageCtlName>    <PageCtlCaption>BusnsDate</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ChassisNo</PageCtlName>    <PageCtlCaption>Chassis No</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ColDetail</PageCtlName>    <PageCtlCaption>Security Detail</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Coll_ID</PageCtlName>    <PageCtlCaption>Security ID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Coll_ID_LON_tCollatAcctLink</PageCtlName>    <PageCtlCaption>Coll_ID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Coll_ID_LON_tCollatAMDetl</PageCtlName>    <PageCtlCaption>Coll_ID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Coll_ID_LON_tCollatDocuments</PageCtlName>    <PageCtlCaption>Coll_ID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Coll_ID_LON_tCollatProp</PageCtlName>    <PageCtlCaption>Coll_ID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Coll_ID_LON_tCollatPSDetl</PageCtlName>    <PageCtlCaption>Coll_ID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Coll_ID_LON_tConsArtDetl</PageCtlName>    <PageCtlCaption>Coll_ID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Coll_ID_LON_tFurnMchDetl</PageCtlName>    <PageCtlCaption>Coll_ID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Coll_ID_LON_tStkTrdDetl</PageCtlName>    <PageCtlCaption>Coll_ID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>CollatDoc</PageCtlName>    <PageCtlCaption>Security Document Details</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>CollDate</PageCtlName>    <PageCtlCaption>Security Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>CollExt</PageCtlName>    <PageCtlCaption>Security ID Already Exists</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>CollType</PageCtlName>    <PageCtlCaption>Security Type</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ColtDetGrd</PageCtlName>    <PageCtlCaption>Security Details</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>CONSUMER_ARTICLES</PageCtlName>    <PageCtlCaption>CONSUMER_ARTICLES</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Date_Of_Purchase</PageCtlName>    <PageCtlCaption>Date Of Purchase</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Date_Title_Deeds</PageCtlName>    <PageCtlCaption>Date Title Deeds</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Descr</PageCtlName>    <PageCtlCaption>Security Description</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Doc_In</PageCtlName>    <PageCtlCaption>Document In</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>DocDetails</PageCtlName>    <PageCtlCaption>Document No</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>DocDt</PageCtlName>    <PageCtlCaption>Document Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>DocDueDt</PageCtlName>    <PageCtlCaption>Document Due Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>DocLocation</PageCtlName>    <PageCtlCaption>Document Location</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>DocName</PageCtlName>    <PageCtlCaption>Document Name</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>DocNo</PageCtlName>    <PageCtlCaption>Document No</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>DueDate</PageCtlName>    <PageCtlCaption>Due Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ElecFileName</PageCtlName>    <PageCtlCaption>Electronic File Name</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ElecFilePath</PageCtlName>    <PageCtlCaption>Electronic File Path</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>EncumFrmDt</PageCtlName>    <PageCtlCaption>Encumberance From Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>EncumToDt</PageCtlName>    <PageCtlCaption>Encumberance To Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>EngineNo</PageCtlName>    <PageCtlCaption>Engine No</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>FaceValue</PageCtlName>    <PageCtlCaption>Face Value</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>FORM_SECURITY</PageCtlName>    <PageCtlCaption>FORM_SECURITY</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>FURNITURE_MACHINERY</PageCtlName>    <PageCtlCaption>FURNITURE_MACHINERY</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>HdnColtDocuments</PageCtlName>    <PageCtlCaption>Security Document Details</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>HypothecationDetl</PageCtlName>    <PageCtlCaption>Hypothecation Details</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Income</PageCtlName>    <PageCtlCaption>Income</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>IncomeEarned</PageCtlName>    <PageCtlCaption>Income Earned</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>IncomePeriod</PageCtlName>    <PageCtlCaption>Income Period</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>InsurAmt</PageCtlName>    <PageCtlCaption>Insurance Amount</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>InsurCoName</PageCtlName>    <PageCtlCaption>Insurance company Name</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>InsurDesc</PageCtlName>    <PageCtlCaption>Insurance Description</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>InsurFrm</PageCtlName>    <PageCtlCaption>Insurance From Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>InsurNo</PageCtlName>    <PageCtlCaption>Insurance Number</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>InsurPremAmt</PageCtlName>    <PageCtlCaption>Insurance Premium Amount</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>InsurReq</PageCtlName>    <PageCtlCaption>Is Insurance Required</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>InsurTo</PageCtlName>    <PageCtlCaption>Insurance To Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ItemDesc</PageCtlName>    <PageCtlCaption>Item Description</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>LegalOpinion</PageCtlName>    <PageCtlCaption>Legal Opinion</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Location</PageCtlName>    <PageCtlCaption>Location</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>MakerName</PageCtlName>    <PageCtlCaption>Maker Name</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ManufactureBy</PageCtlName>    <PageCtlCaption>Manufactured By</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ManufactureDate</PageCtlName>    <PageCtlCaption>Manufactured Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Margin</PageCtlName>    <PageCtlCaption>Lendable Amount</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Model</PageCtlName>    <PageCtlCaption>Model</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ModelType</PageCtlName>    <PageCtlCaption>Model Type</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ModelYear</PageCtlName>    <PageCtlCaption>Model Year</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>New_or_Old</PageCtlName>    <PageCtlCaption>New Or Old</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>No_Of_Units</PageCtlName>    <PageCtlCaption>No Of Units</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>NoOfPrevOwners</PageCtlName>    <PageCtlCaption>No Of Previous Owners</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Security Related Details</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>PledgeToBank</PageCtlName>    <PageCtlCaption>Pledge To Bank</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>PledgeToOthIns</PageCtlName>    <PageCtlCaption>PledgeTo Other Institutions</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>PrdID_FK</PageCtlName>    <PageCtlCaption>PrdID_FK</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>PROPERTY</PageCtlName>    <PageCtlCaption>PROPERTY</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>PurchaseDate</PageCtlName>    <PageCtlCaption>Purchase Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>PurchaseDate_LON_tConsArtDetl</PageCtlName>    <PageCtlCaption>Purchase Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Quantity</PageCtlName>    <PageCtlCaption>Quantity</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Quantity_LON_tFurnMchDetl</PageCtlName>    <PageCtlCaption>Quantity</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>RCBookNo</PageCtlName>    <PageCtlCaption>RC Book No</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>RegnNo</PageCtlName>    <PageCtlCaption>Registration No</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>RtOfDupKey</PageCtlName>    <PageCtlCaption>Receipt Of Duplicate Key</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>RtOfRCBook</PageCtlName>    <PageCtlCaption>Receipt Of RC Book</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>SalesPeriod</PageCtlName>    <PageCtlCaption>Sales Period</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>SalesTrnOver</PageCtlName>    <PageCtlCaption>Sales Turn Over</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>SecCode</PageCtlName>    <PageCtlCaption>Security Code</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>SecOwnedBy</PageCtlName>    <PageCtlCaption>Security Owned By</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>SecOwnerBrID</PageCtlName>    <PageCtlCaption>Security Owner Branch ID</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>SecOwnerCusID</PageCtlName>    <PageCtlCaption>Security Owner Customer/Folio NO</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>SECURITYDOCUMENTS</PageCtlName>    <PageCtlCaption>SECURITYDOCUMENTS</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>SecWorth</PageCtlName>    <PageCtlCaption>Security Worth</PageCtlCaption>  </Table> " & _
            "<Table>    <PageCtlName>SeqNo</PageCtlName>    <PageCtlCaption>SeqNo</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Status</PageCtlName>    <PageCtlCaption>Status</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>STOCK_IN_TRADE</PageCtlName>    <PageCtlCaption>STOCK_IN_TRADE</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>SurrenderValue</PageCtlName>    <PageCtlCaption>Surrender Value</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>TotValue</PageCtlName>    <PageCtlCaption>Total Value</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Tradable</PageCtlName>    <PageCtlCaption>Tradable</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Type</PageCtlName>    <PageCtlCaption>Type</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>UndividedShare</PageCtlName>    <PageCtlCaption>Undivided Share</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>UnitSqfeet_Meter</PageCtlName>    <PageCtlCaption>UnitSqfeet_Meter</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ValuationDate</PageCtlName>    <PageCtlCaption>Valuation Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>Value_per_Unit</PageCtlName>    <PageCtlCaption>Value per Unit</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ValueDate</PageCtlName>    <PageCtlCaption>Value Date</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>ValueOfStock</PageCtlName>    <PageCtlCaption>Value Of Stock</PageCtlCaption>  </Table>  " & _
            "<Table>    <PageCtlName>VehicleType</PageCtlName>    <PageCtlCaption>Vehicle Type</PageCtlCaption>  </Table>" & _
            "</DETAIL>"

        Catch
            Throw
        End Try
    End Function

#End Region

#End Region

#Region " SP Fucntion "

    ''' <summary>
    ''' Server-side dispatch for a single task code, called once per item from FnSplitTaskGrp's
    ''' empty-name pass. A code that matches none of the listed cases, including an empty item,
    ''' falls through without error.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            ' These code strings are the same ones FnExecuteTask sends to the browser's
            ' FnExecuteTasks, so one task list drives both sides, and work for a code on the
            ' server belongs under its Case here.
            Select Case TaskName
                Case "TSK_AM"
                Case "TSK_CONSART"
                Case "TSK_FURN"
                Case "TSK_PROP"
                Case "TSK_PS"
                Case "TSK_ShowALL"
                Case "TSK_STK"
            End Select
        Catch
            ' Rethrows unchanged, so an exception from one code stops FnSplitTaskGrp before later
            ' codes in the list are dispatched.
            Throw
        End Try
    End Function


#End Region

#Region "  Page Methods "

#Region "  Assign Value To OM "
    ''' <summary>
    ''' Acts only for child pages: it reads the parent identifiers from Session("PrntIDs") through
    ''' FnSplit and copies them into objOMan, then serialises the parent screen's field DataSet into
    ''' ParentXML. Example: if FnSplit returns "MNU10" and "SCR20", ParentMnuId becomes "MNU10",
    ''' ParentScrId becomes "SCR20", and ParentXML comes from Session("SCR20DsFlds"). Elements after
    ''' the second are ignored.
    ''' </summary>
    Private Function FnAsgnPrntValToOMProp()
        Try
            Dim valarray() As String
            Dim i, MaxVal As Integer

            ' Non-child pages leave objOMan's parent properties untouched.
            If IsChildPage = True Then
                '--get parent menu id from session array
                valarray = FnSplit(CStr(Session("PrntIDs")), "|")
                '--get Maximum value of the an array
                MaxVal = valarray.Length() - 1
                ' The loop with a Select on the index avoids reading valarray(0) and valarray(1)
                ' directly. A list with only one element therefore sets just ParentMnuId and never
                ' indexes past the end.
                For i = 0 To MaxVal
                    Select Case i
                        Case 0
                            'menuname
                            objOMan.ParentMnuId = valarray(0)
                        ' The screen ID is assigned before the DataSet lookup, so if the lookup
                        ' fails, ParentScrId is already set while ParentXML is not.
                        Case 1
                            'screenname
                            objOMan.ParentScrId = valarray(1)
                            '--add the Dataset of schedule(Sql table field list) of parent screen
                            Dim ds As DataSet
                            ' Precondition: Session must hold a DataSet under the screen ID plus
                            ' "DsFlds". If it holds another type, CType throws
                            ' InvalidCastException. If the entry is missing, ds stays Nothing and
                            ' GetXml throws NullReferenceException. Both are rethrown to the
                            ' caller.
                            ds = CType(Session(valarray(1) & "DsFlds"), DataSet)
                            ' GetXml gives the DataSet's data as XML text without its schema, so
                            ' ParentXML carries rows and values but not column types.
                            objOMan.ParentXML = ds.GetXml()
                    End Select
                Next
            End If

        Catch
            ' Rethrows unchanged, leaving objOMan with whichever parent properties were set before
            ' the failure.
            Throw
        End Try
    End Function
#End Region

#End Region

End Class
