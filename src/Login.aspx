<%-- Sign-in stand-in: the hospital system's sign-in is not part of this project. Any user code is taken. --%>
<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="Login.aspx.vb" Inherits="Login" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>Sign in</title>
</head>
<body>
    <form id="form1" runat="server">
    <label for="txtUserCode">User code</label>
    <input type="text" id="txtUserCode" runat="server" maxlength="20" />
    <input type="submit" id="btnSignIn" runat="server" value="Sign in" />
    <label id="lblMessage" runat="server" style="color: red;"></label>
    </form>
</body>
</html>
