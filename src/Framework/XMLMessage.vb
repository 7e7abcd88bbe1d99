' The message between a page and its object manager (the OM parses and writes it through this class too).
'
' Wire format:
'   <XMLMSG><COLNENTVAR><VAR NAME="evUsrId">value</VAR>...</COLNENTVAR>
'   <DSFLDS>dsFlds written with its inline schema (XmlWriteMode.WriteSchema)</DSFLDS>
'   <ERRMSG>...</ERRMSG></XMLMSG>
'
' The ERRMSG element an object manager returns (the pages read it in FnShowMsgPage, FnIsMsgTypeExist,
' FnGetTagValue and FnMsgBoxSettings):
'   no message:   <ERRMSG></ERRMSG>
'   Validations:  <ERRMSG><Validations><MSGVALUE>text</MSGVALUE></Validations></ERRMSG>
'                 the action is refused; the page shows the text and resets the toolbar.
'   BRExceptions: <ERRMSG><BRExceptions><MSGVALUE>text</MSGVALUE></BRExceptions></ERRMSG>
'                 a business rule that the user may override: on C, A and E the page appends P038
'                 ("continue?") to MSGVALUE and asks yes/no; "yes" sends the action again with
'                 allowOverride True.
'   Process:      <ERRMSG><Process><MSGVALUE>text</MSGVALUE></Process></ERRMSG>
'                 the outcome of a successful action ("Record saved", ...); on E an empty MSGVALUE
'                 shows no message.
'   optional, a child of ERRMSG beside the type element:
'                 <MSGBOXSET><BTNTYPE>ok|yesno</BTNTYPE><DEFFOCUS>yes</DEFFOCUS><DEFEVENT>no</DEFEVENT></MSGBOXSET>
' The type element is a direct child of ERRMSG (its name is matched in upper case); MSGVALUE and
' MSGBOXSET are matched as written. The page puts the XML inside a single-quoted script string, so
' FuncGetXMLString writes apostrophes and line breaks as character references.
Namespace Global.WELNONOFRW.FRW.TTXMLMessage

    Public Class clsXMLMessage

        Public Function FuncSetXMLString(ByVal ColnEntVar() As Collection, ByVal dsFlds As DataSet, ByVal strErrMsg As String) As String
            Dim sbMsg As New System.Text.StringBuilder("<XMLMSG><COLNENTVAR>")
            If Not ColnEntVar Is Nothing Then
                For Each colVar As Collection In ColnEntVar
                    If colVar Is Nothing OrElse Not colVar.Contains("NAME") Then Continue For
                    Dim strVal As String = ""
                    If colVar.Contains("INNERTEXT") AndAlso Not colVar("INNERTEXT") Is Nothing Then strVal = CStr(colVar("INNERTEXT"))
                    sbMsg.Append("<VAR NAME=""" & Security.SecurityElement.Escape(CStr(colVar("NAME"))) & """>" & Security.SecurityElement.Escape(strVal) & "</VAR>")
                Next
            End If
            sbMsg.Append("</COLNENTVAR><DSFLDS>")
            If Not dsFlds Is Nothing Then
                Dim swFlds As New IO.StringWriter
                dsFlds.WriteXml(swFlds, XmlWriteMode.WriteSchema)
                Dim strFlds As String = swFlds.ToString
                If strFlds.StartsWith("<?xml") Then strFlds = strFlds.Substring(strFlds.IndexOf("?>") + 2)
                sbMsg.Append(strFlds)
            End If
            sbMsg.Append("</DSFLDS>")
            If strErrMsg Is Nothing OrElse strErrMsg = "" Then strErrMsg = "<ERRMSG></ERRMSG>"
            sbMsg.Append(strErrMsg & "</XMLMSG>")
            Return sbMsg.ToString
        End Function

        Public Function FuncGetXMLString(ByVal strXml As String, ByRef ColnEntVar() As Collection, ByRef dsFlds As DataSet, ByRef rtnErrMsg As String, Optional ByVal detXmlSchema As String = "") As String
            rtnErrMsg = "<ERRMSG></ERRMSG>"
            If strXml Is Nothing OrElse strXml.Trim = "" Then Return rtnErrMsg
            Dim xDoc As New XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(strXml)
            Dim xVars As XmlNodeList = xDoc.SelectNodes("/XMLMSG/COLNENTVAR/VAR")
            Dim blnNew As Boolean = ColnEntVar Is Nothing
            If blnNew Then ReDim ColnEntVar(xVars.Count - 1)
            For intVar As Integer = 0 To xVars.Count - 1
                Dim strName As String = xVars(intVar).Attributes("NAME").Value
                If blnNew Then
                    ColnEntVar(intVar) = New Collection
                    ColnEntVar(intVar).Add(xVars(intVar).InnerText, "INNERTEXT")
                    ColnEntVar(intVar).Add(strName, "NAME")
                    Continue For
                End If
                For Each colVar As Collection In ColnEntVar
                    If colVar Is Nothing OrElse Not colVar.Contains("NAME") OrElse colVar("NAME") <> strName Then Continue For
                    If colVar.Contains("INNERTEXT") Then colVar.Remove("INNERTEXT")
                    colVar.Add(xVars(intVar).InnerText, "INNERTEXT")
                Next
            Next
            Dim xFlds As XmlNode = xDoc.SelectSingleNode("/XMLMSG/DSFLDS/*")
            If Not xFlds Is Nothing Then
                If dsFlds Is Nothing OrElse dsFlds.Tables.Count = 0 Then
                    dsFlds = New DataSet
                    If xFlds.SelectSingleNode("*[local-name()='schema']") Is Nothing AndAlso Not detXmlSchema Is Nothing AndAlso detXmlSchema <> "" Then
                        dsFlds.ReadXmlSchema(New IO.StringReader(detXmlSchema))
                        dsFlds.ReadXml(New XmlNodeReader(xFlds), XmlReadMode.IgnoreSchema)
                    Else
                        dsFlds.ReadXml(New XmlNodeReader(xFlds), XmlReadMode.ReadSchema)
                    End If
                Else
                    dsFlds.Clear()
                    dsFlds.ReadXml(New XmlNodeReader(xFlds), XmlReadMode.IgnoreSchema)
                End If
            End If
            Dim xErr As XmlNode = xDoc.SelectSingleNode("/XMLMSG/ERRMSG")
            If Not xErr Is Nothing Then
                rtnErrMsg = xErr.OuterXml.Replace("'", "&#39;").Replace(vbCr, "").Replace(vbLf, "&#10;")
            End If
            Return rtnErrMsg
        End Function

    End Class

End Namespace
