#Region "Namespaces"
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.IO.IsolatedStorage
Imports System.IO.StringWriter
Imports System.Web.HttpServerUtility
Imports System.Web.UI.HtmlTextWriter
Imports System.Math
Imports System.Web.UI.Page
Imports System.Security.Cryptography

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.DateAndTime

Imports TTDAL.TTDB
Imports TTDAL.TTSec
Imports TTDAL.OM
Imports CustOralEncrDecr

Imports TTFrw = WELNONOFRW.FRW
Imports WELNONO.ClsOmDAL

Imports TTDAL.LON
#End Region


Partial Public Class UL_LON_ERT
	Inherits System.Web.UI.Page

#Region "Private Event Procedures"

	''' <summary>
	''' Runs when the hidden error-message button posts back and takes one of three paths in order.
	''' If HdnErrMsgvalue is "Y", it retries the last toolbar action with override allowed. If
	''' ViewState("IsFromPostBack") is "True", it moves up to the parent menu. Otherwise the screen
	''' returns to the toolbar mode saved in ViewState("PreTBAction"). Any exception is published,
	''' its message is put in Session("TTErrMsg") and the browser is redirected to the shared error
	''' page.
	''' </summary>
	Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
		Dim StrErrType As String
		Dim arrStr() As String
		Try
			strErrType = HdnErrMsgvalue.Value
			If strErrType = "Y" Then
				blnAllowOverride = True
				' evOprtnTag must hold the earlier action again before FnToolbarActions reruns it.
				' HdnErrMsgvalue is cleared afterwards, so the next click does not retry a second
				' time.
				FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
				FnToolbarActions(ToolTxt.Value.Trim, True)
				HdnErrMsgvalue.Value = ""
			ElseIf ViewState("IsFromPostBack") = "True" Then
				ProcBtnUp()
				' Session("BtnTriggered") is set only for a page opened with CHILD=YES, as
				' FnVerifyChildPage records it.
				If IsChildPage = True Then
					Session("BtnTriggered") = "BtnUp"
				End If
				' The flag is reset so that only the one click after it was set takes this path.
				ViewState("IsFromPostBack") = "False"
				Exit Sub
			Else
				If Not IsNothing(ViewState("IsFromEvent")) Then
					' ViewState("IsFromEvent") may carry a control ID after "#". For example,
					' "True#TXTBrID" keeps "True" and moves focus to TXTBrID. A value with two or
					' more "#" is left unchanged.
					arrStr = ViewState("IsFromEvent").Split("#")
					Select Case arrStr.Length
						Case 0
							ViewState("IsFromEvent") = "False"
						Case 1
							ViewState("IsFromEvent") = arrStr(0)

						Case 2
							ViewState("IsFromEvent") = arrStr(0)
							SetFocus(arrStr(1))
					End Select
				End If
				' Any value other than exactly "True" restores the previous mode. A value of
				' "True" only resets the flag to "False" below, so it skips the restore for this
				' one click.
				If (ViewState("IsFromEvent") <> "True") Then
					If ToolTxt.Value = "C" Then
						' In mode "C", the current tag is saved to OprtnTagTemp when the returned
						' messages include a "Process" type and the page has a child page.
						' FnAsgnSessionVar prefers OprtnTagTemp over evOprtnTag, and the mode to
						' return to becomes "M".
						If FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("Process")) Then
							If blnHasChildPage Then 'if close is clicked in Parent Page then value in the child table ehich is hidden control and not visible in UI be refreshed to remove JS Alert Error 
								ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
								ViewState("PreTBAction") = "M"
							End If
						End If
					End If
					' The order matters. Screen values are reloaded from the dataset first, then
					' evOprtnTag and ToolTxt both take PreTBAction. Only after that can
					' FnRecModifyStatus(True) put back a parked toolbar change, because it
					' compares that change's mode with ToolTxt.
					FnRetriveFromDs()
					FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
					ToolTxt.Value = ViewState("PreTBAction")
					FnRecModifyStatus(True)
					FnChangeToPreTBAction()
				Else
					ViewState("IsFromEvent") = "False"
				End If
			End If
		Catch ex As Exception
			TTFrw.TTErrorHandler.ExceptionManager.Publish(ex)
			' The message is built from the legacy Err object and the caught exception, in the
			' page's current language held in strlang.
			Session("TTErrMsg") = TTFrw.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
			Response.Redirect("/Includes/TTErrPage.aspx")
		End Try
	End Sub
	''' <summary>
	''' Clears the page's member references when the Page is unloaded.
	''' </summary>
	''' <param name="sender">The source of the event.</param>
	''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
	Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
		' Only the page's own field references are cleared. Objects already stored in Session,
		' such as the entity collection and the field dataset, stay there. Boolean fields set to
		' Nothing become False, so IsChildPage, blnHasChildPage and blnAllowOverride all end as
		' False.
		Try
			ActionTag = Nothing
			objErr = Nothing
			objTdll = Nothing
			objUIFunctions = Nothing
			StrSeperator = Nothing
			strlang = Nothing
			dsXML = Nothing
			StrErrMsg = Nothing
			blnAllowOverride = Nothing
			StrRtnErrMsg = Nothing
			StrXmlCaption = Nothing
			StrDetXmlSchema = Nothing
			dsFlds = Nothing
			objAudTrl = Nothing
			objSecurity = Nothing
			ObjWELNONO = Nothing
			objXmlMsg = Nothing
			ObjOmMgr = Nothing
			ColnEntVar = Nothing
			objOMan = Nothing
			IsChildPage = Nothing
			blnHasChildPage = Nothing
			StrOpenPageName = Nothing
			StrAddPageName = Nothing
		Catch ex As Exception
			TTFrw.TTErrorHandler.ExceptionManager.Publish(ex)
			Session("TTErrMsg") = TTFrw.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
			Response.Redirect("/Includes/TTErrPage.aspx")
		End Try
	End Sub
#End Region
	''' <summary>
	''' Initializes the Session Variables
	''' </summary>
	''' <remarks>Values are retrieved from Session and set 
	''' to collection</remarks>
	Private Sub procInitEntVar()
		' ReDim with an upper bound of 23 gives 24 entries, indexes 0 to 23. Each entry is a
		' Collection that holds its value under the key "INNERTEXT" and its field name under
		' "NAME". Entries copied from Session are Nothing when that session key is missing.
		' HdnPageQryStrVal must already be filled, because the menu, screen and access-rights
		' entries are read from it.
		Try
			ReDim ColnEntVar(23)
			ColnEntVar(0) = New Collection  'User ID
			ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT") 'Value 
			ColnEntVar(0).Add("evUsrId", "NAME")        'Name
			ColnEntVar(1) = New Collection  'Role
			ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT") 'Value 
			ColnEntVar(1).Add("evJobRole", "NAME")        'Name
			ColnEntVar(2) = New Collection  'System Date
			ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT") 'Value 
			ColnEntVar(2).Add("evLogDt", "NAME")        'Name
			ColnEntVar(3) = New Collection  'System Time
			ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT") 'Value 
			ColnEntVar(3).Add("evLogTime", "NAME")        'Name
			ColnEntVar(4) = New Collection   'Menu ID
			ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT") 'Value 
			ColnEntVar(4).Add("evMnuId", "NAME")        'Name
			ColnEntVar(5) = New Collection   'Screen ID
			ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT") 'Value 
			ColnEntVar(5).Add("evScrId", "NAME")        'Name
			ColnEntVar(6) = New Collection   'Operation Tag
			' The operation tag starts as "Z", the same mode ProcRetKeyFldValFrmSes sets when no
			' operation is given.
			ColnEntVar(6).Add("Z", "INNERTEXT") 'Value 
			ColnEntVar(6).Add("evOprtnTag", "NAME")        'Name
			ColnEntVar(7) = New Collection   'Record status
			ColnEntVar(7).Add("", "INNERTEXT") 'Value 
			ColnEntVar(7).Add("evRecStatus", "NAME")        'Name
			ColnEntVar(8) = New Collection   'Task Name
			ColnEntVar(8).Add("", "INNERTEXT") 'Value 
			ColnEntVar(8).Add("evTaskName", "NAME")        'Name
			ColnEntVar(9) = New Collection   'Branch ID
			ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT") 'Value 
			ColnEntVar(9).Add("evBrId", "NAME")        'Name
			ColnEntVar(10) = New Collection   'Branch Name
			ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT") 'Value 
			ColnEntVar(10).Add("evBrName", "NAME")        'Name
			ColnEntVar(11) = New Collection   'Current buisiness date
			ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT") 'Value 
			ColnEntVar(11).Add("evBusnsDt", "NAME")        'Name
			ColnEntVar(12) = New Collection   'Country 
			ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT") 'Value 
			ColnEntVar(12).Add("evBrCyId", "NAME")        'Name
			ColnEntVar(13) = New Collection   'Language 
			ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT") 'Value 
			ColnEntVar(13).Add("evBrDefLangId", "NAME")        'Name
			ColnEntVar(14) = New Collection   'Access Rights for user
			ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT") 'Value 
			ColnEntVar(14).Add("evAccessRights", "NAME")        'Name
			ColnEntVar(15) = New Collection   'Current System Date With Time
			ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT") 'Value 
			ColnEntVar(15).Add("evDateTime", "NAME")        'Name
			ColnEntVar(16) = New Collection   'User Browser Language
			ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT") 'Value 
			ColnEntVar(16).Add("evUsrBrwLang", "NAME")        'Name
			ColnEntVar(17) = New Collection   'Unique Screen ID
			' The ASP.NET session ID is used, so every screen opened in one browser session gets
			' the same value here.
			ColnEntVar(17).Add(Session.SessionID, "INNERTEXT") 'Value 
			ColnEntVar(17).Add("evGenUniqueID", "NAME")        'Name
			ColnEntVar(18) = New Collection   'OM Spl Value
			ColnEntVar(18).Add("", "INNERTEXT") 'Value 
			ColnEntVar(18).Add("evOMSplValue", "NAME")        'Name
			ColnEntVar(19) = New Collection   'OM Session Values
			ColnEntVar(19).Add("", "INNERTEXT") 'Value 
			ColnEntVar(19).Add("evOMSessionValue", "NAME")        'Name
			ColnEntVar(20) = New Collection   'Company Name
			ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT") 'Value 
			ColnEntVar(20).Add("evCmpName", "NAME")        'Name

			ColnEntVar(21) = New Collection   'Record Modified Status
			ColnEntVar(21).Add("", "INNERTEXT") 'Value 
			ColnEntVar(21).Add("evRecModifiedStatus", "NAME")        'Name
			ColnEntVar(22) = New Collection   'Record Modified By
			ColnEntVar(22).Add("", "INNERTEXT") 'Value 
			ColnEntVar(22).Add("evModifiedBy", "NAME")        'Name
			ColnEntVar(23) = New Collection   'Record Modified Date
			ColnEntVar(23).Add("", "INNERTEXT") 'Value 
			ColnEntVar(23).Add("evModifiedDate", "NAME")        'Name
		Catch ex As Exception
			Throw
		End Try
	End Sub
	''' <summary>
	''' Fetches the details of the Parent Menu of the Current Child Screen.
	''' </summary>
	Private Sub ProcBtnUp()
		' Nothing is registered when the reply has no table or its first table has no row.
		' Otherwise the first row describes the parent menu entry, and a startup script keyed
		' "UpMenu" calls the client function FnLinkUp with that entry's address.
		Dim dsUpMenuDetl As DataSet
		Dim strLink As String
		Dim strActualLink As String
		Dim strMncType As String
		Dim SendScrFunc As String
           Dim strHdn As String

		Try
			dsUpMenuDetl = New DataSet
			dsUpMenuDetl = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
			If dsUpMenuDetl.Tables.Count > 0 AndAlso dsUpMenuDetl.Tables(0).Rows.Count > 0 Then
				With dsUpMenuDetl.Tables(0).Rows(0)
                    
                       ' HdnPageQryStrVal is briefly replaced by the parent's
                       ' "MId|ScrId|MenuPath|AccessRights", so the FnRetPageHdnVal calls below
                       ' read the parent's values. For example, "M10", "S20", "Loans" and "AE"
                       ' give "M10|S20|Loans|AE". The original value is put back before the block
                       ' ends, so this page's Session keys still use its own screen ID.
                       strHdn = HdnPageQryStrVal.Value

                       HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId"), "String").Trim + "|"

                      
                       HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId"), "String").Trim + "|"
                      

                       HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath"), "String").Trim + "|"
                       
                       HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights"), "String").Trim
                       
					strLink = FnChkDBNull(.Item("link"), "String").Trim
					strMncType = FnChkDBNull(.Item("MnuType"), "String").Trim
					' Menu type "M" takes the link unchanged. Any other type gets ACR, MID, SCR
					' and MPT appended as a query string, taken from the parent values set above.
					If strMncType = "M" Then
						strActualLink = strLink
					Else
						strActualLink = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
					End If

                       HdnPageQryStrVal.Value = strHdn
				End With
				SendScrFunc = "<SCRIPT language='javascript'>FnLinkUp('" + strActualLink + "')</SCRIPT>"
				RegisterStartupScript("UpMenu", SendScrFunc)
			End If
		Catch ex As Exception

			Throw
		End Try
	End Sub


	''' <summary>
	''' Follows the same steps as ProcBtnUp, but asks FnGetTopMenuDetl and registers the script
	''' under "CloseMenu". Only the table count is tested here, so the first table must hold a row,
	''' since Rows(0) is read directly.
	''' </summary>
	Private Sub ProcBtnClose()
		Dim dsUpMenuDetl As DataSet
		Dim strLink As String
		Dim strActualLink As String
		Dim strMncType As String
		Dim SendScrFunc As String
           Dim strHdn As String
           Try
               dsUpMenuDetl = New DataSet
               dsUpMenuDetl = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
               If dsUpMenuDetl.Tables.Count > 0 Then
                   With dsUpMenuDetl.Tables(0).Rows(0)
                       strHdn = HdnPageQryStrVal.Value
                       HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId"), "String").Trim + "|"

                       HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId"), "String").Trim + "|"


                       HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath"), "String").Trim + "|"


                       HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights"), "String").Trim
                       strLink = FnChkDBNull(.Item("link"), "String").Trim
                       strMncType = FnChkDBNull(.Item("MnuType"), "String").Trim
                       If strMncType = "M" Then
                           strActualLink = strLink
                       Else
                           strActualLink = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                       End If

                       HdnPageQryStrVal.Value = strHdn
                   End With
                   SendScrFunc = "<SCRIPT language='javascript'>FnLinkUp('" + strActualLink + "')</SCRIPT>"
                   RegisterStartupScript("CloseMenu", SendScrFunc)
               End If

           Catch ex As Exception
               Throw
           End Try
       End Sub


	''' <summary>
	''' The key is the screen ID plus "EntColl", so each screen in a session keeps its own entry.
	''' Both branches end with that entry set to ColnEntVar.
	''' </summary>
	Private Sub AsgnEntColintoStorage()
		Try
			Dim strKey As String
			strKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
			If Session(strKey + "EntColl") Is Nothing Then
				Session.Add(strKey + "EntColl", ColnEntVar) 'Store env Collection into Session Object
			Else
				Session(strKey + "EntColl") = ColnEntVar
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub
	''' <summary>
	''' Get the colection where Screen/session related values are  stored in Session
	''' </summary>
	''' <remarks>
	'''  1. From the ColnEntVar array those system values which r changed during screen execution that r assigned to Session variables.
	'''     can be assigned to this ColnEntVar array.
	''' </remarks>
	Private Sub GetEntColFrmStorage()
		' When no entry is stored, procInitEntVar builds a fresh collection. The operation tag
		' then restarts at "Z" and the values taken from Session are read again.
		Try
			Dim strkey As String
			strkey = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
			If Not Session(strkey + "EntColl") Is Nothing Then
				ColnEntVar = Session(strkey + "EntColl") 'Get Session Values INTO ColnEntVars collection object
			Else
				procInitEntVar()
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub

	Private Sub AsgnDsfldsintoSession()
		Try
			Dim strKey As String
			strKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
			If Session(strKey + "Dsflds") Is Nothing Then
				Session.Add(strKey + "Dsflds", dsFlds) 'Store fields DataSet into Session Object
			Else
				Session(strKey + "Dsflds") = dsFlds
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub
	''' <summary>
	''' Unlike GetEntColFrmStorage, there is no fallback. With no stored entry, dsFlds is left as it
	''' is, so FnInitDataset or an earlier assignment must already have set it.
	''' </summary>
	Private Sub GetDsfldsFrmSession()
		Try
			Dim strKey As String
			strKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
			If Not Session(strKey + "Dsflds") Is Nothing Then
				dsFlds = Session(strKey + "Dsflds") 'Get fields DataSet from Session Object
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub

	''' <summary>
	''' Refresh the page's sessions
	''' </summary>
	Private Sub ProcRefreshSessions()
		' The browser language wins over the branch default language. FnRecModifyStatus(False)
		' then parks any pending toolbar change recorded for a mode other than the current
		' ToolTxt.
		Try
			If Not IsNothing(Session("evUsrBrwLang")) Then
				strlang = Session("evUsrBrwLang")
			Else
				strlang = Session("evBrDefLangId") 'Default
			End If
			tdBusDt.InnerText = Session("evBusnsDt") 'Business Date
			' The system date shown is the server's current date, while tdBusDt shows the business
			' date held in the session.
			sbDatePnl.InnerText = Now.Date 'System Date/Time
			FnRecModifyStatus(False)
		Catch ex As Exception
			Throw
		End Try
	End Sub
	''' <summary>
	''' Menu, screen and path come from HdnPageQryStrVal, and names come from Session. For example,
	''' bank "B" and branch "X" are shown as "B-X".
	''' </summary>
	Private Sub ProcAsgnEntValues()
		Try
			HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
			HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
			tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
			tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
               LBLCmpName.Text = Session("evCmpName")
			tdPrdDesc.InnerText = Session("evPrdDesc") 'Product Description
			sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]" 'User and Role

		Catch ex As Exception
			Throw
		End Try
	End Sub
	''' <summary>
	''' Performs the DRAFT Modifications.
	''' </summary>
	Private Sub ProcDraftAction()
		' FnSaveValues returns element 0 of the reply. Any value other than "-1" shows the message
		' page for the current mode. "-1" reloads the screen from the dataset, marks the key and
		' non-key fields for clearing, and shows the message page in mode "F".
		Dim blnRetCode As Object
		Try

			blnRetCode = FnSaveValues() 'Call save method
			If (blnRetCode <> "-1") Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
			Else
				FnRetriveFromDs()
				' Prefixing the mode and "#" lets FnRecModifyStatus match this change to its mode
				' later. With ToolTxt "A" and a previous value "abc", the field becomes "A#abc".
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				ViewState("ClrKeyFlds") = True
				ViewState("ClrNonKeyFlds") = True
				HdnErrMsgTxt.Value = "-1"
				FnShowMsgPage("F", True)
			End If

		Catch ex As Exception

			Throw
		End Try
	End Sub
	''' <summary>
	''' Performs the GET HISTORY Data Population.
	''' </summary>
	Private Sub ProcGetHistoryAction()
		' Branches the same way as ProcDraftAction. On "-1", however, the fields are kept,
		' FnShowNonKeyFlds gets (False, True), the buttons are enabled and focus goes to txtGetIt.
		Dim blnRetCode As Object
		Try
			blnRetCode = FnGetHistoryValues()
			If (blnRetCode <> "-1") Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
			Else
				FnRetriveFromDs()
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				ViewState("ClrKeyFlds") = False
				ViewState("ClrNonKeyFlds") = False
				FnShowNonKeyFlds(False, True)
				FnEnableBtnCtls(True)
				SetFocus("txtGetIt")
			End If
		Catch ex As Exception

			Throw
		End Try
	End Sub
	''' <summary>
	''' Performs the GET DRAFT Data Population.
	''' </summary>
	Private Sub ProcGetDraftAction()
		' Differs from ProcGetHistoryAction only in three ways: it calls FnGetDraftValues, passes
		' True as the first argument to FnShowNonKeyFlds, and sets no focus.
		Dim blnRetCode As Object
		Try

			blnRetCode = FnGetDraftValues()
			If (blnRetCode <> "-1") Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
			Else
				FnRetriveFromDs()
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				ViewState("ClrKeyFlds") = False
				ViewState("ClrNonKeyFlds") = False
				FnShowNonKeyFlds(True, True)
				FnEnableBtnCtls(True)
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub
End Class
