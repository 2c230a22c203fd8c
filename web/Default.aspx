<%@ Page Title="Pedido" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="Default.aspx.vb" Inherits="Pedidos._Default" %>

<asp:Content ID="BodyContent" ContentPlaceHolderID="MainContent" runat="server">
    <h2><asp:Label ID="Pedido" runat="server" /></h2>
    <p><asp:Label ID="Cliente" runat="server" /></p>
    <asp:GridView ID="GridView1" runat="server" AutoGenerateColumns="False">
        <Columns>
            <asp:BoundField DataField="Codigo" HeaderText="Código" />
            <asp:BoundField DataField="PedDesProd" HeaderText="Descripción" />
            <asp:BoundField DataField="PedCantidad" HeaderText="Cantidad" />
            <asp:BoundField DataField="PedPrecio" HeaderText="Precio" DataFormatString="{0:N2}" />
            <asp:BoundField DataField="PedNeto" HeaderText="Neto" DataFormatString="{0:N2}" />
        </Columns>
    </asp:GridView>
</asp:Content>
