<%@ Page Language="vb" AutoEventWireup="false" Codebehind="clean.aspx.vb" Inherits="coves.clean" %>
<!DOCTYPE HTML PUBLIC "-//W3C//DTD HTML 4.0 Transitional//EN">
<HTML>
	<HEAD>
		<title>clean</title>
		<SCRIPT>
			function CallClose()
			{
				window.close();
			}
		</SCRIPT>
	</HEAD>
	<BODY Onload="CallClose();">
	</BODY>
</HTML>
