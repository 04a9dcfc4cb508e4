<%@ WebService Language="VB" Class="Notifcationservice" %>
