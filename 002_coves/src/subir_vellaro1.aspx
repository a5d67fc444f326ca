<%@ Page Language="vb" AutoEventWireup="false" Codebehind="subir_vellaro1.aspx.vb" Inherits="coves.subir_vellaro1" %>
<HTML>
	<HEAD>
		<title>subir_vellaro1</title>
	</HEAD>
	<body>
		<form id="forma" method="post" runat="server">
		</form>
	</body>
</HTML>
