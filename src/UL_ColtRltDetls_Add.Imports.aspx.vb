Imports TTUtils.CultureInfo
Imports TTUtils
Imports OM.loan.securities
Imports System.Data.SqlClient
Imports TTDateUtils.LibDateUtils

Partial Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

#End Region

#Region "   Controls    "
#End Region

End Class
