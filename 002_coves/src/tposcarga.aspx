<%@ Page language="vb" AutoEventWireup="false" Codebehind="tposcarga.aspx.vb" Inherits="coves.tposcarga" enableSessionState="True"%>
<HTML>
	<HEAD>
		<META HTTP-EQUIV="refresh" CONTENT="1">
	</HEAD>
	<body topmargin="0" leftmargin="0" bgcolor="#4176b8">
		</FONT>
		<form id="Form1" method="post" runat="server">
			<table width="100%" cellpadding="0" cellspacing="0">
				<tr>
					<td align="middle">
						<asp:Label id="LPosiciones" runat="server"></asp:Label></td>
				</tr>
			</table>
		</form>
	</body>
</HTML>
