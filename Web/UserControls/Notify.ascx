<%@ Control Language="VB" AutoEventWireup="false" CodeBehind="Notify.ascx.vb" Inherits="UserControls_Notify" %>
<div id="divNotify" class="notify">
    <ul id="ulNotifyAlerts"></ul>
    <a id="lnkMarkAllRead" href="#" onclick="MarkAllAlertsRead(); return false;">Mark all read</a>
</div>
