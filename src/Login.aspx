<%@ Page Language="VB" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <title>ElleVel - Sign in</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Login ID="Login1" runat="server" />
    </form>
</body>
</html>
