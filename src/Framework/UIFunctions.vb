' The menu, rights and "Get It" services of the pages, over the menu rows of db/framework.sql:
' SAM_tMnuMst (one row a menu: its screen, path, toolbar rights (ACR), page link, parent menu and
' Get It acronym), SAM_tMnuRights (the menus of a user or a job role), SAM_tMnuLink (the child menus
' a screen opens) and TTUnAuthData (unauthorised records by menu and key fields).
Imports WELNONOFRW.FRW

' The delimiter of the Get It text and of the CALLED session value, the Get It jump and the
' unauthorised record of a key.
Public Class clsUIFunctions

    Public Function FnGetDelimiter(ByVal strFor As String) As String
        Return "|"
    End Function

    ' strGetIt is "ACRONYM" or "ACRONYM|Mode|Br|Prd|Acct"; Nothing when the acronym is unknown or
    ' the user lacks its menu.
    Public Function FnGetItCommon(ByVal strGetIt As String, ByVal strCurScrId As String, ByVal strUsrId As String, ByVal strJobRole As String) As Collection
        Dim arrGetIt() As String = Split(strGetIt, FnGetDelimiter("GetIt"))
        Dim dt As DataTable = FrwDb.FnRows("SELECT m.* FROM SAM_tMnuMst m WHERE m.Acronym = @p0 AND EXISTS (SELECT 1 FROM SAM_tMnuRights r WHERE r.MId = m.MId AND (r.UsrId = @p1 OR r.JobRole = @p2))", arrGetIt(0), strUsrId, strJobRole)
        If dt.Rows.Count = 0 Then Return Nothing
        Dim dr As DataRow = dt.Rows(0)
        Dim colGetIt As New Collection
        colGetIt.Add(-1, "HasValues")
        colGetIt.Add(dr("MId"), "MnuId")
        colGetIt.Add(dr("ScrId"), "ScreenId")
        colGetIt.Add(dr("MenuPath"), "MenuPath")
        colGetIt.Add(dr("AccessRights"), "AccessRights")
        colGetIt.Add(dr("Acronym"), "ScrAcronym")
        colGetIt.Add(dr("ScrType"), "ScrType")
        colGetIt.Add(If(arrGetIt.Length > 1, arrGetIt(1), ""), "Mode")
        colGetIt.Add(If(arrGetIt.Length > 2, Join(arrGetIt.Skip(2).ToArray, FnGetDelimiter("GetIt")), ""), "KeyFields")
        colGetIt.Add(arrGetIt.Length, "SplitLength")
        colGetIt.Add(dr("Link") & "?ACR=" & dr("AccessRights") & "&MID=" & dr("MId") & "&SCR=" & dr("ScrId") & "&MPT=" & dr("MenuPath"), "PageType")
        Return colGetIt
    End Function

    ' (0) "-1" and (1) the record's id when the menu holds an unauthorised record of these keys.
    Public Function FnGetUnAuthorizedId(ByVal strUnqId As String, ByVal strMnuId As String, ByVal strKeyFields As String) As String()
        Dim dt As DataTable = FrwDb.FnRows("SELECT UnAuthId FROM TTUnAuthData WHERE MnuId = @p0 AND KeyFields = @p1 ORDER BY UnAuthId DESC LIMIT 1", strMnuId, strKeyFields)
        If dt.Rows.Count = 0 Then Return New String() {"0", ""}
        Return New String() {"-1", CStr(dt.Rows(0)(0))}
    End Function

End Class

' The menus around a screen: its parent (Up), its top menu (Close) and its child menus.
Public Class OM_MainPage

    Private Const cMnuCols As String = "m.MId AS ""MId"", m.ScrId AS ""ScrId"", m.MenuPath AS ""MenuPath"", m.AccessRights AS ""AccessRights"", m.Link AS ""link"", m.MnuType AS ""MnuType"""

    ' A DataSet of the one row, or of no table when there is none.
    Private Function FnMenuDS(ByVal dt As DataTable) As DataSet
        Dim ds As New DataSet
        If dt.Rows.Count > 0 Then ds.Tables.Add(dt)
        Return ds
    End Function

    Public Function FnGetUpMenuDetl(ByVal strKey As String, ByVal strMnuId As String, ByVal strUsrId As String, ByVal strJobRole As String) As DataSet
        Return FnMenuDS(FrwDb.FnRows("SELECT " & cMnuCols & " FROM SAM_tMnuMst c JOIN SAM_tMnuMst m ON m.MId = c.ParentMId WHERE c.MId = @p0", strMnuId))
    End Function

    Public Function FnGetTopMenuDetl(ByVal strKey As String, ByVal strMnuId As String, ByVal strUsrId As String, ByVal strJobRole As String) As DataSet
        Return FnMenuDS(FrwDb.FnRows("WITH RECURSIVE up AS (SELECT * FROM SAM_tMnuMst WHERE MId = @p0 UNION ALL SELECT p.* FROM SAM_tMnuMst p JOIN up ON p.MId = up.ParentMId) " &
                                    "SELECT " & cMnuCols & " FROM up m WHERE COALESCE(m.ParentMId, '') = ''", strMnuId))
    End Function

    ' Table 0 (menus) the screen's menu, table 1 (items) its child menus with the link each opens
    ' (Enabled "N" until a record is on the screen); one table with the column "Exit" when it has none.
    Public Function FnGetChildMnuDetl(ByVal strKey As String, ByVal strToolTxt As String, ByVal strUsrId As String, ByVal strMnuId As String, ByVal strJobRole As String) As DataSet
        Dim dtItems As DataTable = FrwDb.FnRows("SELECT l.ParentMId AS ""ParentMId"", m.MId AS ""MId"", m.MnuName AS ""MnuName"", " &
            "m.Link || '?ACR=' || m.AccessRights || '&MID=' || m.MId || '&SCR=' || m.ScrId || '&MPT=' || m.MenuPath || '&CHILD=YES' AS ""Link"", " &
            "CASE WHEN COALESCE(@p2, '') IN ('', 'Z', 'L') THEN 'N' ELSE 'Y' END AS ""Enabled"" " &
            "FROM SAM_tMnuLink l JOIN SAM_tMnuMst m ON m.MId = l.ChildMId WHERE l.ParentMId = @p0 " &
            "AND EXISTS (SELECT 1 FROM SAM_tMnuRights r WHERE r.MId = m.MId AND (r.UsrId = @p1 OR r.JobRole = @p3)) ORDER BY m.MId", strMnuId, strUsrId, strToolTxt, strJobRole)
        Dim ds As New DataSet
        If dtItems.Rows.Count = 0 Then
            ds.Tables.Add().Columns.Add("Exit")
            Return ds
        End If
        ds.Tables.Add(FrwDb.FnRows("SELECT MId AS ""MId"", MnuName AS ""MnuName"" FROM SAM_tMnuMst WHERE MId = @p0", strMnuId))
        ds.Tables.Add(dtItems)
        Return ds
    End Function

End Class

Public Class DAL_SAMCommon
    ' The name of a menu (or of the menu of a screen), the page title when no caption is set.
    Public Function FnGetPrdName(ByVal strMnuId As String) As String
        Dim dt As DataTable = FrwDb.FnRows("SELECT MnuName FROM SAM_tMnuMst WHERE MId = @p0 OR ScrId = @p0", strMnuId)
        If dt.Rows.Count = 0 Then Return ""
        Return CStr(dt.Rows(0)(0))
    End Function
End Class

Namespace SAM
    Public Class ClsSecurity
        ' (0) "-1" when the user or the job role holds the menu; otherwise (1) the ERRMSG to show.
        Public Function FuncisMnuValid(ByVal strUnqId As String, ByVal strUsrId As String, ByVal strMnuId As String, ByVal strDateTime As String, ByVal strBrId As String, ByVal strJobRole As String, ByVal strErrMsg As String) As String()
            Dim dt As DataTable = FrwDb.FnRows("SELECT 1 FROM SAM_tMnuRights WHERE MId = @p0 AND (UsrId = @p1 OR JobRole = @p2)", strMnuId, strUsrId, strJobRole)
            If dt.Rows.Count > 0 Then Return New String() {"-1", strErrMsg}
            Return New String() {"0", "<ERRMSG><Validations><MSGVALUE>You have no rights on the menu " & Security.SecurityElement.Escape(strMnuId).Replace("'", "&#39;") & "</MSGVALUE></Validations></ERRMSG>"}
        End Function
    End Class
End Namespace

Namespace DAL_WELNONO
    Public Class clsWELNONO
    End Class
End Namespace

' The positions of MID, SCR, MPT and ACR in HdnPageQryStrVal ("MID|SCR|MPT|ACR"), under the names the pages use.
Public Enum QrSr
    menuId = 1
    screenId = 2
    menuPath = 3
    accessrights = 4
End Enum

Public Enum TypOMPgSSSQryStr
    MId = 1
    ScrId = 2
    MenuPath = 3
    AccessRights = 4
End Enum

Public Enum FnPageQryStrVal
    MID = 1
    SCR = 2
    MPT = 3
    ACR = 4
End Enum

Public Enum enmPageQryStr
    MnuId = 1
    Screen = 2
    ScreenPath = 3
    ACR = 4
End Enum

Public Enum TBWPQS
    MID = 1
    SCR = 2
    MPT = 3
    ACR = 4
End Enum

' The screen id names the CALLED session value of a child page.
Public Enum PageQryStrParam
    XpgName = 2
End Enum

Public Module PageConstants
    Public Const cMENUID As Integer = 1
    Public Const cSCRID As Integer = 2
    Public Const cMENUPATH As Integer = 3
    Public Const cACR As Integer = 4
    Public Const cFldDelim As String = "|"
    Public Const cTBrButDelim As String = "#"
    Public Const cTBrFlagD As String = "D"
    Public Const cTBrFlagY As String = "Y"
    Public Const cRowDelim As String = ":"
    Public Const cHypDelim As String = "-"
    Public Const cString As String = "String"
    Public Const cEmptyString As String = ""
End Module

Namespace Global.OMLogic
    Public Class ConstFormat
        Public Shared ReadOnly Property gDateFormat() As String
            Get
                Return Global_asax.DateFormat
            End Get
        End Property

        ' FnChangeColValues' Append: the value replaces the old one.
        Public Const gChange As Boolean = False
    End Class
End Namespace
