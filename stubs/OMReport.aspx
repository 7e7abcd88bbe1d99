<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.OMReport" %>
