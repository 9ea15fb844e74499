<%@ Page Language="C#" AutoEventWireup="false" CodeBehind="rakutenweb.aspx.vb" Inherits="rakutenwebservice.rakutenweb" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title></title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Label ID="Label1" runat="server"></asp:Label>
        <asp:DataGrid ID="DataGrid1" runat="server"></asp:DataGrid>
        <asp:Label ID="Label7" runat="server"></asp:Label>
        <asp:HyperLink ID="HyperLink1" runat="server"></asp:HyperLink>
        <br />
        <asp:Label ID="Label2" runat="server" Text="キーワード"></asp:Label>
        <asp:TextBox ID="TextBox1" runat="server"></asp:TextBox>
        <br />
        <asp:Label ID="Label3" runat="server" Text="価格（半角数字）"></asp:Label>
        <asp:Label ID="Label4" runat="server" Text="最小価格"></asp:Label>
        <asp:Label ID="Label5" runat="server" Text="～最大価格"></asp:Label>
        <asp:TextBox ID="TextBox2" runat="server"></asp:TextBox>
        <asp:TextBox ID="TextBox3" runat="server"></asp:TextBox>
        <br />
        <asp:Label ID="Label6" runat="server" Text="除外するキーワード"></asp:Label>
        <asp:TextBox ID="TextBox4" runat="server"></asp:TextBox>
        <br />
        <asp:CheckBox ID="CheckBox1" runat="server" Text="送料無料" />
        <asp:CheckBox ID="CheckBox2" runat="server" Text="%OFF" />
        <asp:Button ID="Button1" runat="server" Text="検索" />
    </form>
</body>
</html>
