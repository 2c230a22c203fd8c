Imports Pedidos.CustomMessageFilter
Imports System
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports Pedidos.DadosPedido

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

End Class
