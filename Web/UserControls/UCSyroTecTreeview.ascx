<%@ Control Language="VB" AutoEventWireup="false" Inherits="UCSyroTecTreeview" %>
<%@ Register TagPrefix="htv" Namespace="HighriseTreeView" Assembly="App" %>
<htv:HighriseTreeview ID="tvSyroTec" runat="server" />
<asp:Label ID="lblTVMessage" runat="server" />
