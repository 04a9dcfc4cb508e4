<%@ Control Language="VB" AutoEventWireup="false" CodeBehind="FileAttachment.ascx.vb" Inherits="UserControls_FileAttachment" %>
<div id="divFileAttachment" class="file-attachment">
    <table id="tblFileAttachment" class="table"></table>
</div>
