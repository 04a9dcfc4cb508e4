<%@ Control Language="VB" AutoEventWireup="false" Inherits="UserControls_AppImageGallery" %>
<div class="appimagegallery">
    <asp:Repeater ID="dlImages" runat="server">
        <ItemTemplate><a href='<%# "GetImageHandler.ashx?ImageName=" & Eval("Location") %>' target="_blank"><img src='<%# "GetImageHandler.ashx?ImageName=" & Eval("Location") %>' alt="" width="160" /></a></ItemTemplate>
    </asp:Repeater>
    <asp:Repeater ID="rptVideos" runat="server">
        <ItemTemplate><video src='<%# Eval("VidPath") %>' controls="controls" width="240"></video> <%# Eval("VidName") %></ItemTemplate>
    </asp:Repeater>
</div>
