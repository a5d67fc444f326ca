<%@ Page Language="vb" AutoEventWireup="false" Codebehind="validar.aspx.vb" Inherits="coves.validar_remoto" enableSessionState="True"%>
<HTML>
	<HEAD>
		<title>validar</title>
		<SCRIPT>
			function validarENTER()
			{
				if (window.event.keyCode == 13)
				{
					document.forma.submit();
				}
			}
		</SCRIPT>
	</HEAD>
	<body>
		<form id="forma" method="post" runat="server" action="gasolinera/corteturno/corte_turno1.aspx">
			<table align="center">
				<tr>
					<td colSpan="2" align="middle"><asp:Label id="LEstacion" runat="server"></asp:Label><input id="NumEs" type="hidden" runat="server"></td>
				</tr>
				<tr>
					<td>Sobrenombre:</td>
					<td><asp:TextBox id="CSobreNombre" runat="server"></asp:TextBox><asp:RequiredFieldValidator id="RequiredFieldValidator1" runat="server" ErrorMessage="*" ControlToValidate="CSobreNombre"></asp:RequiredFieldValidator></td>
				</tr>
				<tr>
					<td>Clave:</td>
					<td><asp:TextBox id="CClave" runat="server" TextMode="Password"></asp:TextBox><asp:RequiredFieldValidator id="RequiredFieldValidator2" runat="server" ErrorMessage="*" ControlToValidate="CClave"></asp:RequiredFieldValidator></td>
				</tr>
			</table>
		</form>
	</body>
</HTML>
