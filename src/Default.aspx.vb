Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class _Default
    Inherits Page

    ''' <summary>
    ''' Order number taken from the "idpedido" query-string value; it stays 0 when the value is
    ''' absent or not a valid integer.
    ''' </summary>
    Public NuPedido As Integer = 0
    Private WithEvents Man As New Mantenimientos

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        ' TryParse writes 0 into NuPedido when the value fails to parse, such as "abc", so later
        ' steps run with 0 instead of throwing.
        If Request.QueryString("idpedido") IsNot Nothing Then Integer.TryParse(Request.QueryString("idpedido"), NuPedido)

        ' Alignment is reset on every request before binding: columns 0 and 1 have left headers,
        ' and columns 2 to 4 are right-aligned in both header and cells.
        GridView1.Columns(0).HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        GridView1.Columns(1).HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        GridView1.Columns(2).HeaderStyle.HorizontalAlign = HorizontalAlign.Right
        GridView1.Columns(3).HeaderStyle.HorizontalAlign = HorizontalAlign.Right
        GridView1.Columns(4).HeaderStyle.HorizontalAlign = HorizontalAlign.Right

        GridView1.Columns(2).ItemStyle.HorizontalAlign = HorizontalAlign.Right
        GridView1.Columns(3).ItemStyle.HorizontalAlign = HorizontalAlign.Right
        GridView1.Columns(4).ItemStyle.HorizontalAlign = HorizontalAlign.Right

        ' CARGAR GRID CON PRODUCTOS DEL PEDIDO Y COMBOS CORRESPONDIENTES
        Dim dtPedido As DataTable = Man.VerPedido(NuPedido)

        ' The grid is rebound on every load, postbacks included, with whatever VerPedido returns
        ' for NuPedido, even when it is 0.
        GridView1.DataSource = dtPedido
        GridView1.DataBind()

        GridView1.Visible = True

        ' Zero means no usable order number arrived, so the label shows the denial text instead of
        ' a number.
        If NuPedido <> 0 Then
            Pedido.Text = "Pedido " & NuPedido.ToString
        Else
            Pedido.Text = "ACCESO NO AUTORIZADO"
        End If

        ' The client label is filled for NuPedido whether or not it is 0.
        Cliente.Text = Man.VerCliente(NuPedido)

    End Sub

    Protected Sub GridView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles GridView1.SelectedIndexChanged


    End Sub
End Class
