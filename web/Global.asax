<%@ Application Codebehind="Global.asax.vb" Inherits="Pedidos.Global_asax" %>
