<%@ Control Language="VB" AutoEventWireup="false" Inherits="UCSyroTecTreeview" %>
<%@ Register TagPrefix="hr" Namespace="HighriseTreeView" Assembly="App" %>
<hr:HighriseTreeview ID="tvSyroTec" runat="server" PopulateNodesFromClient="false" ShowLines="true" />
<asp:Label ID="lblTVMessage" runat="server" />
