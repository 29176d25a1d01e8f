<%@ Page Language="C#" Inherits="Apelaciones_Carteo" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>Carteo</title>
</head>
<body>
    <form id="form1" runat="server">
        <table>
            <tr>
                <td>
                    <asp:DropDownList ID="cmb_Tipo" runat="server">
                        <asp:ListItem>Parejas</asp:ListItem>
                        <asp:ListItem>Equipos</asp:ListItem>
                    </asp:DropDownList><br />
                    <asp:DropDownList ID="cmb_Dealer" runat="server">
                        <asp:ListItem>N - Norte</asp:ListItem>
                        <asp:ListItem>E - Este</asp:ListItem>
                        <asp:ListItem>S - Sur</asp:ListItem>
                        <asp:ListItem>W - Oeste</asp:ListItem>
                    </asp:DropDownList><br />
                    <asp:DropDownList ID="cmb_Vul" runat="server">
                        <asp:ListItem>Ninguno</asp:ListItem>
                        <asp:ListItem>NS</asp:ListItem>
                        <asp:ListItem>EW</asp:ListItem>
                        <asp:ListItem>Todos</asp:ListItem>
                    </asp:DropDownList><br />
                </td>
                <td>
                    <asp:Image ID="img_N_P" runat="server" ImageUrl="images/P.gif" AlternateText="Picas" /><asp:TextBox ID="txt_N_P" runat="server" /><br />
                    <asp:Image ID="img_N_C" runat="server" ImageUrl="images/C.gif" AlternateText="Corazones" /><asp:TextBox ID="txt_N_C" runat="server" /><br />
                    <asp:Image ID="img_N_D" runat="server" ImageUrl="images/D.gif" AlternateText="Diamantes" /><asp:TextBox ID="txt_N_D" runat="server" /><br />
                    <asp:Image ID="img_N_T" runat="server" ImageUrl="images/T.gif" AlternateText="Tréboles" /><asp:TextBox ID="txt_N_T" runat="server" /><br />
                </td>
                <td><asp:Table ID="tbl_Validacion" runat="server" Visible="false" /></td>
            </tr>
            <tr>
                <td>
                    <asp:Image ID="img_W_P" runat="server" ImageUrl="images/P.gif" AlternateText="Picas" /><asp:TextBox ID="txt_W_P" runat="server" /><br />
                    <asp:Image ID="img_W_C" runat="server" ImageUrl="images/C.gif" AlternateText="Corazones" /><asp:TextBox ID="txt_W_C" runat="server" /><br />
                    <asp:Image ID="img_W_D" runat="server" ImageUrl="images/D.gif" AlternateText="Diamantes" /><asp:TextBox ID="txt_W_D" runat="server" /><br />
                    <asp:Image ID="img_W_T" runat="server" ImageUrl="images/T.gif" AlternateText="Tréboles" /><asp:TextBox ID="txt_W_T" runat="server" /><br />
                </td>
                <td align="center">
                    <asp:Label ID="lbl_N" runat="server" Text="N" /><br />
                    <asp:Label ID="lbl_W" runat="server" Text="W" /> &nbsp; <asp:Label ID="lbl_E" runat="server" Text="E" /><br />
                    <asp:Label ID="lbl_S" runat="server" Text="S" />
                </td>
                <td>
                    <asp:Image ID="img_E_P" runat="server" ImageUrl="images/P.gif" AlternateText="Picas" /><asp:TextBox ID="txt_E_P" runat="server" /><br />
                    <asp:Image ID="img_E_C" runat="server" ImageUrl="images/C.gif" AlternateText="Corazones" /><asp:TextBox ID="txt_E_C" runat="server" /><br />
                    <asp:Image ID="img_E_D" runat="server" ImageUrl="images/D.gif" AlternateText="Diamantes" /><asp:TextBox ID="txt_E_D" runat="server" /><br />
                    <asp:Image ID="img_E_T" runat="server" ImageUrl="images/T.gif" AlternateText="Tréboles" /><asp:TextBox ID="txt_E_T" runat="server" /><br />
                </td>
            </tr>
            <tr>
                <td></td>
                <td>
                    <asp:Image ID="img_S_P" runat="server" ImageUrl="images/P.gif" AlternateText="Picas" /><asp:TextBox ID="txt_S_P" runat="server" /><br />
                    <asp:Image ID="img_S_C" runat="server" ImageUrl="images/C.gif" AlternateText="Corazones" /><asp:TextBox ID="txt_S_C" runat="server" /><br />
                    <asp:Image ID="img_S_D" runat="server" ImageUrl="images/D.gif" AlternateText="Diamantes" /><asp:TextBox ID="txt_S_D" runat="server" /><br />
                    <asp:Image ID="img_S_T" runat="server" ImageUrl="images/T.gif" AlternateText="Tréboles" /><asp:TextBox ID="txt_S_T" runat="server" /><br />
                </td>
                <td><asp:Button ID="btn_OK" runat="server" Text="OK" /></td>
            </tr>
        </table>
    </form>
</body>
</html>
