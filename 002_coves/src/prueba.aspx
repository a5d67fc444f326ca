<%@ Page language="vb" AutoEventWireup="false" Codebehind="prueba.aspx.vb" Inherits="coves.prueba" enableSessionState="True"%>
<HTML>
	<body bgcolor="#4176b8">
		</FONT>
		<form id="Form1" method="post" runat="server">
			<asp:Label id="Label1" style="Z-INDEX: 101; LEFT: 393px; POSITION: absolute; TOP: 181px" runat="server">Label</asp:Label>
		</form>
	</body>
</HTML>
