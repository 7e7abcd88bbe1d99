<%@ Control Language="C#" AutoEventWireup="false" Inherits="WELNONO.FileSelector" %>
<input type="file" />
