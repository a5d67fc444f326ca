<%@ Page Language="vb" AutoEventWireup="false" Codebehind="arribaautoservicio.aspx.vb" Inherits="coves.arribaautoservicio" %>
<HTML>
	<HEAD>
	</HEAD>
	<body>
		<form id="forma" method="post" runat="server">
			<table width="100%">
				<tr>
					<td align="middle"><asp:Label id="LPosiciones" runat="server"></asp:Label></td>
				</tr>
			</table>
		</form>
	</body>
</HTML>
