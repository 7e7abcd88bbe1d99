Imports System.Xml
Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

#Region "Variables"
#End Region

#Region " General Functions "

    ''' <summary>
    ''' Looks up the code typed in the txtGetIt box through objUIFunctions.FnGetItCommon. It passes
    ''' the current screen id from the hidden query-string value, plus the session user id and job
    ''' role. A Nothing result only puts focus back on the box.
    ''' </summary>
    Private Function FnGetIt()

        Try
            Dim StrGetItVal As String = Request.Form("txtGetIt").ToUpper
            Dim StrGetItPageProperty As New Collection

            StrGetItPageProperty = objUIFunctions.FnGetItCommon(StrGetItVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(StrGetItPageProperty) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            ' This is set once the lookup returns a collection, before HasValues is checked, so it
            ' is set even when the lookup reported no values.
            Session("BtnTriggered") = "btnGetIt"
            ' -1 is the integer form of True in VB, so this branch runs only when the lookup
            ' flagged that it has values.
            If StrGetItPageProperty("HasValues") = -1 Then
                Dim Tempvalue As String
                ' The page's own hidden value is kept here and written back at the end of this
                ' branch, so the temporary four-part value below does not survive the request.
                Tempvalue = HdnPageQryStrVal.Value
                ' Builds the same MenuId|ScreenId|MenuPath|AccessRights layout that
                ' FnRetPageHdnVal splits. For example, menu M1 and screen S2 give
                ' "M1|S2|path|rights".
                HdnPageQryStrVal.Value = StrGetItPageProperty("MnuId") + "|"
                HdnPageQryStrVal.Value += StrGetItPageProperty("ScreenId") + "|"
                HdnPageQryStrVal.Value += StrGetItPageProperty("MenuPath") + "|"
                HdnPageQryStrVal.Value += StrGetItPageProperty("AccessRights")
                ' The "<ScreenId>CALLED" session entry holds acronym, type, mode and key fields
                ' joined by StrSeperator. FnGetItAction reads it back and passes it to
                ' ProcRetKeyFldValFrmSes.
                Session.Item(StrGetItPageProperty("ScreenId") & "CALLED") = StrGetItPageProperty("ScrAcronym") + StrSeperator
                Session.Item(StrGetItPageProperty("ScreenId") & "CALLED") += StrGetItPageProperty("ScrType") + StrSeperator
                Session.Item(StrGetItPageProperty("ScreenId") & "CALLED") += StrGetItPageProperty("Mode") + StrSeperator
                Session.Item(StrGetItPageProperty("ScreenId") & "CALLED") += StrGetItPageProperty("KeyFields")

                ' The mode is also kept alone under "<ScreenId>PrntTlBarAXN". FnGetItAction needs
                ' both this key and the CALLED key before it copies the mode into evOprtnTag.
                Session.Item(StrGetItPageProperty("ScreenId") & "PrntTlBarAXN") = StrGetItPageProperty("Mode")
                ' When SplitLength is above 1, EV and N screen types register an OpenNewWindow
                ' startup script whose body is the PageType text, and other types redirect. When
                ' SplitLength is 1 or less, the page always redirects.
                If StrGetItPageProperty("SplitLength") > 1 Then
                    Select Case UCase(StrGetItPageProperty("ScrType"))
                        Case "EV"
                            ' Only the EV type also records evScrType in the session.
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", StrGetItPageProperty("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", StrGetItPageProperty("PageType"))
                        Case Else
                            ' Passing False keeps the request running instead of ending it, so the
                            ' hidden value is still restored afterwards.
                            Response.Redirect(StrGetItPageProperty("PageType"), False)
                    End Select
                Else
                    Response.Redirect(StrGetItPageProperty("PageType"), False)
                End If
                HdnPageQryStrVal.Value = Tempvalue
            End If

        Catch
            ' Exceptions go back to the caller unchanged, with their original stack.
            Throw
        End Try

    End Function
    ''' <summary>
    ''' This Function used to save in Collection 
    ''' </summary>
    ''' <param name="ItemName"></param>
    ''' <param name="ItemValue"></param>
    ''' <param name="Append"></param>
    ''' <remarks></remarks>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim Tcnt As Integer
            Dim TValue As Object
            Dim UBnd As Integer = 0

            ' ColnEntVar is an array of collections, each with "NAME" and "INNERTEXT" items. Every
            ' entry whose NAME matches is updated, not only the first.
            UBnd = UBound(ColnEntVar)
            For Tcnt = 0 To UBnd
                If ColnEntVar(Tcnt)("NAME") = ItemName Then
                    TValue = ColnEntVar(Tcnt)("INNERTEXT")
                    ' A VB Collection cannot overwrite an item in place, so the value is removed
                    ' and added again under the same key. The re-added item moves to the end of
                    ' that collection.
                    ColnEntVar(Tcnt).Remove("INNERTEXT")
                    If Append Then
                        ' With Append the new text is joined onto the old one, so "AB" followed by
                        ' "C" gives "ABC".
                        ColnEntVar(Tcnt).Add(TValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(Tcnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This used to read the value from Collection
    ''' </summary>
    ''' <param name="ItemName">Name of the Control has Stored</param>
    ''' <returns>Return the value has saved in collection</returns>
    ''' <remarks></remarks>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim Tcnt As Integer
            Dim UBnd As Integer = 0
            ' Starts as an empty string, so a Nothing array or a name with no match returns "".
            FnRtnColValue = ""
            If Not ColnEntVar Is Nothing Then
                UBnd = UBound(ColnEntVar)
                For Tcnt = 0 To UBnd
                    If ColnEntVar(Tcnt)("NAME") = ItemName Then
                        ' Unlike FnChangeColValues, only the first matching entry is read.
                        FnRtnColValue = ColnEntVar(Tcnt)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Check whether Message Type contains in the XML Structure
    ''' </summary>
    ''' <param name="StrXML"></param>
    ''' <param name="MsgType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As New XmlDocument
            Dim XNode As XmlNode
            Dim NodeCount As Integer
            ' With no resolver, LoadXml does not fetch external DTDs or entities.
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            ' The message XML is expected to have an ERRMSG root. MsgType is used as a relative
            ' XPath, so "Process" counts the direct Process children of ERRMSG.
            XNode = XDoc.SelectSingleNode("ERRMSG")
            NodeCount = XNode.SelectNodes(MsgType).Count
            ' When the count is 0 the result stays at its default of False.
            If NodeCount > 0 Then FnIsMsgTypeExist = True
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Fills the three ByRef strings from ERRMSG/MSGBOXSET. FnShowMsgPage calls it only after
    ''' confirming that MSGBOXSET exists.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XNode As XmlNode
            ' The XmlNode string indexer returns the first child element with that name.
            XNode = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XNode("BTNTYPE").InnerText
            StrDefFocus = XNode("DEFFOCUS").InnerText
            StrDefEvent = XNode("DEFEVENT").InnerText
            XNode = Nothing
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Turns the XML in StrRtnErrMsg into a client message box. Button type, default focus and
    ''' default event come from MSGBOXSET when it is present, otherwise from the action code. The
    ''' method then either reloads data or registers FnDispMsg, plus optional toolbar script.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XDoc As New XmlDocument
            Dim XNode As XmlNode
            Dim StrClientScript As String
            Dim StrBtnType As String
            Dim StrDefFocus As String
            Dim StrDefEvent As String
            Dim StrScrType As String

            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            XNode = XDoc.SelectSingleNode("ERRMSG")
            If XNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' These action codes show a single OK button.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "E", "PB", "Z"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    ' For C and A, a BRExceptions element turns the message into a yes/no question
                    ' with focus on yes and no as the default event. Without it, only OK is shown.
                    Case "C", "A"
                        If FnIsMsgTypeExist(StrRtnErrMsg, "BRExceptions") Then
                            ' FnSetTagValue appends the question text to the existing MSGVALUE
                            ' content.
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If
            ' Action E with an empty MSGVALUE shows nothing and reloads through FnRetriveFromDs.
            ' In that case StrRtnErrMsg is not saved to ViewState.
            If (Action = "E" And (FnGetTagValue(StrRtnErrMsg, "MSGVALUE")) = "") Then
                FnRetriveFromDs()
            Else
                ' JavaScriptStringEncode escapes quotes and control characters, so the XML fits
                ' inside the single-quoted script argument. The three button settings are inserted
                ' as they are.
                StrClientScript = "<SCRIPT language='javascript'>FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + StrBtnType + "', 'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "');"
                ' And evaluates both sides, so FnIsMsgTypeExist runs even when AfterTbAction is
                ' False. A Process message after a toolbar action calls FnAfterTBaction.
                ' Otherwise, a Validations message rebuilds the toolbar.
                If AfterTbAction And (FnIsMsgTypeExist(StrRtnErrMsg, "Process")) Then
                    ' The screen type comes from ViewState when it is set. Otherwise it is "Y"
                    ' when the page has a child page and "N" when it does not.
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrClientScript += "FnAfterTBaction('" + Trim(StrScrType) + "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, "Validations") Then
                    ' After a validation message, the toolbar text goes back to the previous
                    ' toolbar action.
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrClientScript += "objTB.Build('" + Trim(StrScrType) + "');objTB.fnChangeTBBtn('" + Trim(StrScrType) + "');"
                End If
                StrClientScript += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrClientScript)
                ' Saved so that btnHdnErrMsg_ServerClick can check the message type on the next
                ' postback.
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Set the XML Structure with Tag Name and its corresponding values
    ''' </summary>
    ''' <param name="XMLStr"></param>
    ''' <param name="TagName"></param>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        ' Replaces the inner XML of the first element named TagName with the current MSGVALUE
        ' content plus value. With TagName MSGVALUE, "Limit exceeded." becomes "Limit exceeded. Do
        ' You Want to Continue? ". Because value is set as InnerXml, any markup in it is parsed as
        ' XML.
        Try
            Dim XDoc As New XmlDocument
            Dim XEle As XmlElement
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            XEle = XDoc.GetElementsByTagName(TagName).Item(0)
            XEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            ' Returns the whole document serialised again, not just the changed element.
            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Retrieve the value of a Tag Name from the XML Structure
    ''' </summary>
    ''' <param name="Str"></param>
    ''' <param name="TagName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As New XmlDocument
            Dim XNodeList As XmlNodeList
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            XNodeList = XDoc.GetElementsByTagName(TagName)
            ' A missing tag gives "" instead of an error. For a match, the first element's inner
            ' XML is returned, including any child markup.
            If XNodeList.Count > 0 Then
                FnGetTagValue = XNodeList.Item(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' It returns one of 4 Values, Menu Id,Screen Id,Menu Path or Access Rights from the Value passed
    ''' </summary>
    ''' <param name="Value">Pipe Sepearted Format passed</param>
    ''' <param name="ForMenuOrScreenOrPathOrRights">To Fetch which value based on Pipe Seperation. 
    ''' 1 For Menu Id, 2 For Screen Id, 3 For Menu Path, 4 For Access Rights</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        ' Split replaces the declared array, and the part at the 1-based position is returned. For
        ' example, "M1|S2|P|R" with 2 gives "S2".
        Try
            Dim StrVal(4) As String
            StrVal = Split(Value, "|")
            ' A hidden value with fewer parts than requested returns "" instead of indexing past
            ' the end.
            If StrVal.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Fetch Unauthorized Id from the Table for the keyfieldvalue passed
    ''' </summary>
    ''' <param name="ScrId"></param>
    ''' <param name="KeyFields"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        ' Passes the session UNQID, screen id and key fields to objUIFunctions and returns
        ' whatever array it gives back.
        Try
            Dim strarruidval(2) As String
            Dim StrUnqid As String = Session("UNQID")
            strarruidval = objUIFunctions.FnGetUnAuthorizedId(StrUnqid, ScrId, KeyFields)
            Return strarruidval
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This Function fetches Menu Id, Screen Id,Menu Path and
    ''' Access Rights from Page Query String and assigns to Hidden Field.
    ''' if Menu Id ,Screen Id, Menu Path and Access Rights not present
    ''' in Page Query String then they are retrive from Hidden Fields  
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FnInitScrSessions()
        ' Each of the four parts comes from the query string (MID, SCR, MPT, ACR) when that
        ' parameter is non-empty. Otherwise the part is taken from the previous hidden value, so
        ' values survive postbacks whose URL lacks them.
        Try
            Dim strMnuId As String
            'If Menu Id , Screen Id , Menu Path and Access Rights not found 
            'in query string, then retrieve from hidden fields here
            strMnuId = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strMnuId, FnPageQryStrVal.MID) + "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strMnuId, FnPageQryStrVal.SCR) + "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strMnuId, FnPageQryStrVal.MPT) + "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strMnuId, FnPageQryStrVal.ACR)
            End If
            ' HdnStrTag changes only when access rights are non-empty; otherwise it keeps its
            ' earlier value.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Ctrl is late-bound, so any object with a Checked property works. Checked maps to "Y" and
    ''' unchecked to "N".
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
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only an exact "Y" checks the control; "y", "" or anything else unchecks it.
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
    ''' This Function will trap null values of the data field
    ''' </summary>
    ''' <param name="strValue">The data field to be trapped</param>
    ''' <param name="StrType">Datatype of the data field</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        ' The type name is trimmed and compared case-insensitively. DBNull becomes "" for String
        ' and 0 for Int16, Int32, Int64 and Double, so a numeric null comes back as "0". Line
        ' breaks are then removed and the result is trimmed, so " 12" followed by CrLf gives "12".
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
            End Select
            ' CrLf pairs are removed first, then any lone CR or LF.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    Private Function FnVerifyChildPage()
        Try

            'Check whether page is child page or not
            If Request.QueryString("CHILD") Is Nothing Then
                ' A missing CHILD parameter means not a child page. A value other than YES or NO
                ' leaves IsChildPage unchanged.
                IsChildPage = False
            Else
                If Request.QueryString("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then
                    IsChildPage = False
                End If
            End If

            ' Stored in ViewState so the flag is available on later postbacks.
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Acts only when both session keys written by FnGetIt exist for the current screen id. The
    ''' mode goes into evOprtnTag, and the CALLED string goes to ProcRetKeyFldValFrmSes.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(StrScrId + "PrntTlBarAXN") IsNot Nothing Then
                If Session(StrScrId + "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrId + "PrntTlBarAXN"))
                    ProcRetKeyFldValFrmSes(Session(StrScrId + "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
