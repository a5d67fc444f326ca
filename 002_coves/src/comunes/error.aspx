<%@ Page Language="vb" AutoEventWireup="false" %>
<HTML>
	<HEAD>
		<title>Error</title>
	</HEAD>
	<body>
		<p><%= Server.HtmlEncode(Request("error")) %></p>
		<p><%= Server.HtmlEncode(Request("ref")) %></p>
		<a href="javascript:history.go(<%= Val(Request("back")) %>);">Regresar</a>
	</body>
</HTML>
