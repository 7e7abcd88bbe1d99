' Global.asax: the application class. Session_Start is the sign-in stand-in: the real sign-in is
' not part of this project, so a new session is given the keys of a signed-in user from the
' appSettings of Web.config.
Imports System.Configuration

Namespace Global

    Public Class Global_asax
        Inherits System.Web.HttpApplication

        ' The pattern the pages pass to Format for dates.
        Public Shared ReadOnly Property DateFormat() As String
            Get
                Return ConfigurationManager.AppSettings("DateFormat")
            End Get
        End Property

        Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
            For Each strKey As String In ConfigurationManager.AppSettings.AllKeys
                If strKey.StartsWith("ev") Then Session(strKey) = ConfigurationManager.AppSettings(strKey)
            Next
            Session("evLogDt") = Format(Now.Date, DateFormat)
            Session("evLogTime") = Now.TimeOfDay.ToString
            Session("evDateTime") = Format(Now.Date, DateFormat) & "  " & Now.TimeOfDay.ToString
        End Sub

    End Class

End Namespace

' The same application class under the name the pages import from the root namespace WELNONO.
Public Class Global_asax
    Inherits Global.Global_asax
End Class
