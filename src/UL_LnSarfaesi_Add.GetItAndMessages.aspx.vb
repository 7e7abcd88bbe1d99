Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Partial Public Class UL_LnSarfaesi_Add
    Inherits System.Web.UI.Page

    'Create an instance for the UI Functions class

    'Create an instance for the string which holds the seperator value

    'Create string objects for storing the error value

    'Create Audit Trial instance

    'Create Entity data collection variable

    ''' *****************************************************************************************
    ''' Procedure FnGHUToolBarAction()
    '''   This function helps us to do the action on the button click is
    '''   GetDraft, History and Mode of Operation changes
    ''' Input : 
    '''       Action: Button or any functional call
    ''' Output :
    '''       N/A
    ''' ************************************************************************************************
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            'Declare Necessary Variables
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim strScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim strMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim strAccessRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            If ToolTxt.Value.Trim = "G" Then 'Get Draft
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), _
                                                         FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), _
                                                         Format(Now().Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScreenId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "H" Then 'History
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), _
                                                         FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), _
                                                         Format(Now().Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScreenId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then 'UnAuthorised
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), _
                                                         FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), _
                                                         Format(Now().Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScreenId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            End If
        Catch
            'Throw any exception
            Throw
        End Try
    End Function

    ''' *****************************************************************************************
    ''' Procedure FnGetIt()
    '''   Provides navigation from one screen to other
    ''' Input : 
    '''       N/A
    ''' Output :
    '''       N/A
    ''' ************************************************************************************************
    Private Function FnGetIt()
        Try
            'Value entered by User in the GetIt Text box..
            Dim strRedirectVal As String
            'Collection used to hold the Details that are to be captured from the GetInfo table.
            Dim colGetIt As Collection
            Dim StrGetIt As String

            'Set the Getit Text box Value entered by 
            StrGetIt = Request.Form("txtGetIt").ToUpper

            colGetIt = New Collection
            colGetIt = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Session("evUsrId"), Session("evJobRole"))
            'If Getit file does not contain data corresponding to the search item than...
            If IsNothing(colGetIt) Then : SetFocus("txtGetIt") : Exit Function : End If

            Session("BtnTriggered") = "btnGetIt"

            If colGetIt("HasValues") = -1 Then
                'Redirect to the Respective Screen..
                strRedirectVal = HdnPageQryStrVal.Value
                'Saving as current screen..

                HdnPageQryStrVal.Value = colGetIt("MnuId") + "|"
                HdnPageQryStrVal.Value += colGetIt("ScreenId") + "|"
                HdnPageQryStrVal.Value += colGetIt("MenuPath") + "|"
                HdnPageQryStrVal.Value += colGetIt("AccessRights")
                Session.Item(colGetIt("ScreenId") & "CALLED") = colGetIt("ScrAcronym") + StrSeperator
                Session.Item(colGetIt("ScreenId") & "CALLED") += colGetIt("ScrType") + StrSeperator
                Session.Item(colGetIt("ScreenId") & "CALLED") += colGetIt("Mode") + StrSeperator
                Session.Item(colGetIt("ScreenId") & "CALLED") += colGetIt("KeyFields")
                Session.Item(colGetIt("ScreenId") & "PrntTlBarAXN") = colGetIt("Mode")


                If colGetIt("SplitLength") > 1 Then
                    Select Case UCase(colGetIt("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", colGetIt("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", colGetIt("PageType"))
                        Case Else
                            Response.Redirect(colGetIt("PageType"), False)
                    End Select
                Else
                    'This means that no record is found in Validation Check table for evScrName_DSFLDS table
                    Response.Redirect(colGetIt("PageType"), False)
                End If

                HdnPageQryStrVal.Value = strRedirectVal
            End If
        Catch
            Throw
        End Try
    End Function

    ' PURPOSE: Changes the values of the collection items.
    ' PARAMETERS: ItemName - Target item whose value should be modified
    '             ItemValue - New value to be assigned for the target item
    '             Append - If this is true then old value of the target item will be prepended to the New Value
    ' RETURNS: None
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intAryValue As Integer
            Dim intAry As Integer
            Dim Value
            intAry = UBound(ColnEntVar)
            For intAryValue = 0 To intAry
                If ColnEntVar(intAryValue).Item("NAME") = ItemName Then
                    Value = ColnEntVar(intAryValue).Item("INNERTEXT")
                    ColnEntVar(intAryValue).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(intAryValue).Add(Value + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intAryValue).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim intAryValue As Integer
            Dim intAry As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                intAry = UBound(ColnEntVar)
                For intAryValue = 0 To intAry
                    If ColnEntVar(intAryValue).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intAryValue).Item("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ' PURPOSE: Checks if a specific type of Message node already exists in the Message xml
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XDoc As XmlDocument
        Dim XElement, XNode As XmlNode
        Dim intMsgCount As Integer
        Try
            XDoc = New XmlDocument
            'Load XML from the string
            XDoc.LoadXml(StrXML)
            'Get the root node from the xml
            XElement = XDoc.SelectSingleNode("ERRMSG")
            'Searching for specific message type
            intMsgCount = XElement.SelectNodes(MsgType).Count
            If intMsgCount > 0 Then
                FnIsMsgTypeExist = True
                Exit Function
            End If
        Catch
            Throw
        End Try
    End Function

    ' PURPOSE: Finds the Message box settings from message xml.
    '          Button Type, defualt focus and defualt event are retrived from the message xml
    '          These values will be assigned to respective arguments (By Reference)
    ' PARAMETERS: XDoc - XMLDocument in which message xml is loaded
    '             StrBtnType - Button type will be assigned to this argument
    '             StrDefFocus - Defualt focus button value will be assigned to this argument
    '             StrDefEvent - Defualt event button value will be assigned to this argument
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim XElement As XmlElement
        Try
            'Getting All the Validations..
            XElement = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XElement.Item("BTNTYPE").InnerText
            StrDefFocus = XElement.Item("DEFFOCUS").InnerText
            StrDefEvent = XElement.Item("DEFEVENT").InnerText
            XElement = Nothing
        Catch
            Throw
        End Try
    End Function

    ' PURPOSE: Fires a java script which in turn will call the message page which displays the customized messages
    ' PARAMETERS: Action - Denotes the type of button (Save/Modify/Back etc)
    '             AfterTbAction - Denotes whether this function call is on a toolbar button click (True)
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim StrScript As String
        Dim XDoc As XmlDocument
        Dim XElement As XmlNode
        Dim BtnType, DefFoc, DefEvent As String
        Dim StrType As String, StrReturn As String
        Try
            'Create XMLDoc instance 
            XDoc = New XmlDocument
            'Load XML from error message string from UI with root node
            XDoc.LoadXml(StrRtnErrMsg)
            'Select root node err Msg
            XElement = XDoc.SelectSingleNode("ERRMSG")
            ' PURPOSE: // If the message xml contains MsgBoxSettings node, get the exact message box behaviour using
            '          // FnMsgBoxSettings function call (Message box included info and default focus, event settings)
            If XElement.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, BtnType, DefFoc, DefEvent)
            Else
                Select Case Action
                    'Check if it is an entry point (Save/Modify/Delete/Authorise etc) then default condition, in which the three button type is 'ok'
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        'Display a save/modifcation ok message through 'ok' button
                        BtnType = "ok"
                        DefFoc = "ok"
                        DefEvent = "ok"
                    Case "C", "A", "E"
                        'Find if Error Code - WarnMsg12 (Exceeds column width) exists and modify customized message.
                        'If Error is "WarnMsg12", modify the customized message.
                        If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("BRExceptions")) Then
                            'Exceeds column width
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            BtnType = "yesno"
                            DefFoc = "yes"
                            DefEvent = "no"
                        Else
                            'Display json customized messages through 'ok' button
                            BtnType = "ok"
                            DefFoc = "ok"
                            DefEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage Then
                            'You are leaving the current screen. Are you sure to proceed.
                            StrReturn = objTdll.FNReadResource("P039", strlang, "MSG")
                            'Display json customized messages through Yes or No button
                            BtnType = "yesno"
                            DefFoc = "yes"
                            DefEvent = "yes"
                        Else
                            BtnType = "ok"
                            DefFoc = "ok"
                            DefEvent = "ok"
                        End If
                End Select
            End If
            'Check if the action is an entry point (Save/Modify/Delete/Authorise etc)
            'If message value node contains '' (Para/File not found MessageId mismatch with Screen Id)
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                'Document record is not available. Proceeding to add new document
                FnRetriveFromDs()
            Else
                StrScript = "<SCRIPT language='javascript'>" ' Setting script start point
                StrScript = StrScript & "FnDispMsg('" & StrRtnErrMsg & "','','','" & BtnType & "', 'Alert',true,'" & DefFoc & "','" & DefEvent & "','" & StrReturn & "');"
                'When Error Msg Type - BRExceptions does not exists in xml, fire fnaftertbaction for Grid Key field Handling Part
                'In the case of Non EV Screen with grid, if the exception thrown from business logic
                'if grid process needs to continue then check AfterTbAction, if it is true then check Bizlogic Excpetion doesn't exists or not, if doesn't exist
                'then continue the grid process (Enabling grid last row and build) by firing Fnaftertbaction
                '(True indicates Action taken at Msg Box after toolbar Button clicked)
                If AfterTbAction And FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Process")) Then
                    If ViewState("ScrType") <> Nothing Then
                        StrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrType = "Y"
                        Else
                            StrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrType)
                    StrScript = StrScript & "FnAfterTBaction('" & Trim(StrType) & "');"
                Else
                    'When the Error Msg Type - BRExceptions exists in xml, don't fire fnaftertbaction within fndispmsg,
                    'when it is page load event(in EV and nev screen with grid), the page load building may be interrupted, 
                    'to avoid this fire fnaftertbaction when PreTbaction key value is available in viewstate, move the action 
                    'from pre value to current value inorder to assign exact action value for continuing the grid/non grid building
                    'if grid process needs to continue then check AfterTbAction, no need to check Bizlogic Excpetion exists, 
                    'because fnaftertbaction will be fired from here(page load state or pagelayer button click state)
                    If FnIsMsgTypeExist(UCase(StrRtnErrMsg), UCase("Validations")) Then
                        ToolTxt.Value = ViewState("PreTBAction")
                        If ViewState("ScrType") <> Nothing Then
                            StrType = ViewState("ScrType")
                        Else
                            If blnHasChildPage Then
                                StrType = "Y"
                            Else
                                StrType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(StrType)
                        StrScript = StrScript & "objTB.Build('" & Trim(StrType) & "');objTB.fnChangeTBBtn('" & Trim(StrType) & "');"
                    End If
                End If
                'End of script
                StrScript = StrScript & "</SCRIPT>"
                'Register the script to the page for client side execution 
                RegisterStartupScript("ErrorMsg", StrScript)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    ' PURPOSE: Finds a particular message node and sets the inner xml with given value
    ' PARAMETERS: XMLStr - xmlstring in which the node value has to be set
    '             TagName - Node to be modified
    '             value - value to be set as the inner xml of the respective node
    ' RETURNS: returns the modified xmlstring
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim XDoc As XmlDocument
        Dim Element As XmlElement
        Try
            XDoc = New XmlDocument 'New instance given to XDoc
            XDoc.LoadXml(XMLStr) ' String is loaded into Xdoc
            Element = XDoc.GetElementsByTagName(TagName).Item(0)
            ''Here XDoc.GetElementsByTagName(TagName).Item(0) return the item 0 in the list's actual node.
            Element.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            'Setting the values to elements which return the item 0 in the list's actual node.
            FnSetTagValue = XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ' PURPOSE: Gets the node value based on denoted node tagname.
    '          Denoted node value will be returned.
    ' PARAMETERS: Str - xmlstringn from which the node has to ber searched
    '             TagName - Node name to be searched
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XDoc As XmlDocument 'Create instance for XmlDocument Class
        Dim otagNameList As XmlNodeList
        Try
            XDoc = New XmlDocument ' New Instance given to XDoc
            XDoc.LoadXml(Str) ' String Is loaded into Xdoc.
            otagNameList = XDoc.GetElementsByTagName(TagName)
            'XDoc is iterated with TagName and stored in oTagNameList.

            If otagNameList.Count > 0 Then
                FnGetTagValue = otagNameList(0).InnerXml
                'If the oTagNameList has an value, then the item 0 is stored to the function
            Else
                FnGetTagValue = ""
                'If the oTagNameList has no values ,then the function will have no values.
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        'The value will be spilted to Menuid,ScreenId,Mnu_Name_Path,AccessRights, and will have the values in array based on such,.
        'Here 1 for Menuid ,2 for ScreenId,3 for Mnu_Name_Path  and 4 for AccessRights.
        Dim StrScrPgeQryStrVal() As String
        Try
            StrScrPgeQryStrVal = New String(4) {}
            'Will spilt the value from HdnPageQryStrVal. and store it to the variable StrScrPgeQryStrVal.
            StrScrPgeQryStrVal = Split(Value, "|")
            If StrScrPgeQryStrVal.Length >= ForMenuOrScreenOrPathOrRights Then
                'Based on 1(Menuid) 2(ScreenId), 3(Mnu_Name_Path) and 4(AccessRights)  
                'The respective arrayvalues will be passed otherwise will pass the values.
                Return StrScrPgeQryStrVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If

        Catch
            Throw
        End Try
    End Function

    ' PURPOSE: Method to get unauthorized screen id
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Dim strFnGetUnAuthorizedId(2) As String
        Dim strUnqId As String
        Try
            'Unique Id generated and stored in a session called PresentUnqID
            strUnqId = Session("UNQID")
            strFnGetUnAuthorizedId = objUIFunctions.FnGetUnAuthorizedId(strUnqId, ScrId, KeyFields)
            Return strFnGetUnAuthorizedId
        Catch
            Throw
        End Try
    End Function
End Class
