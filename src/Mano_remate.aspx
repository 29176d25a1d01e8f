<%@ Page Language="C#" Inherits="Apelaciones_Mano_remate" %>
<!DOCTYPE html>
<html>
<head>
    <title>Remate</title>
</head>
<body>
    <asp:Label ID="lbl_Mano" runat="server" />
</body>
</html>
