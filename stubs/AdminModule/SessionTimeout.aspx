<%@ Page Language="VB" %>
<%-- Stands in for the suite admin module's session-ended page, where Services.Logout sends a user whose session
     or login has ended (LogKillSession=True: the licence is in use elsewhere). --%>
<!DOCTYPE html>
<html>
<head><title>Session ended</title></head>
<body>
    <p>Your session has ended<%= If(Request.QueryString("LogKillSession") = "True", ": your login is in use elsewhere", "") %>.</p>
    <p><a id="lnkLogin" href="Login.aspx">Log in again</a></p>
</body>
</html>
