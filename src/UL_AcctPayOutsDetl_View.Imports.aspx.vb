Imports System.Data.SqlClient
Imports TTSQL.SqlDB
Imports OraDB
Imports TTText
Imports CustomScreenUtils.ApplicationLevelAttribute
Imports CustomScreenUtils.CustomControlAttribute

Partial Public Class UL_AcctPayOutsDetl_View
    Inherits System.Web.UI.Page

End Class
