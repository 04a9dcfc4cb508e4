<%@ Page Language="VB" %>
<!DOCTYPE html>
<html>
<head>
    <title>Access denied</title>
</head>
<body>
    <p>Access denied: your role has no right on this page.</p>
    <p><a href="Default.aspx">Back to Contracting</a></p>
</body>
</html>
