<%@ Application Language="vb" Inherits="coves.Global" %>
