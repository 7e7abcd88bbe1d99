<%@ Application Inherits="Global_asax" Language="C#" %>
