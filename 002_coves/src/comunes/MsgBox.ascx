<%@ Control Language="vb" AutoEventWireup="false" %>
