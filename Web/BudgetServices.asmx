<%@ WebService Language="VB" Class="BudgetServer.BudgetServices" %>
