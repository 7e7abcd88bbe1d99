' The address window the address buttons open (window.showModalDialog('/Includes/UL_Address.aspx', {str, strtag})):
' the client script (FnAddressLoad, FnAddressOk in UL_Common.js) edits the address XML of the opener's
' hidden field and hands it back.
Public Class UL_Address
    Inherits System.Web.UI.Page
End Class
