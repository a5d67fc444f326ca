<%@ Page Language="VB" Explicit="False" AutoEventWireup="false" enableSessionState="True" EnableEventValidation="False" Inherits="coves.corte_turno1" CodeFile="corte_turno1.aspx.vb" AspCompat="true" %>
<%@ Register TagPrefix="MsgBox" Tagname="MsgBox" src="../../comunes/MsgBox.ascx" %>
<HTML>
	<HEAD>
		<LINK href="/coves/css/Estilo1.css" rel="stylesheet"></LINK>
		<script language="JavaScript" SRC="../../funciones.js"></script>
		<script language="JavaScript" SRC="../../javascripts/PopCalendar.js"></script>
		<script language="JavaScript">
			
			<%If IsNumeric(Session("Usuario_COVES")) Then
					
					Dim MyConn2, Rs, RS1, ConexionAsp, PumpNumberEnabler, sql, Dispensarios, BajaDispensarios, Tanques, FacElectronica
							MyConn2 = CreateObject("Adodb.Connection")
		    			      Rs = CreateObject("Adodb.Recordset")
							 RS1 = CreateObject("Adodb.recordset")
							MyConn2.ConnectionString = Application("ConexionAsp")
							MyConn2.Open()
						
						    sql = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesAut.NumUsuario Where NumUsuarioCoves = " & Session("Usuario_COVES")
							Rs.Open(sql, MyConn2, 2, 3)
							Rs.Find("opcion=11", 0, 1, 1)
							If Not Rs.EOF Then
								Dispensarios = True
							End If
							Rs.Find("opcion=12", 0, 1, 1)

							If Not Rs.eof Then
								 Tanques = True
							End If

							Rs.Find("opcion=13", 0, 1, 1)
							If Not Rs.eof Then
								 PumpNumberEnabler = True
							End If
							
							Rs.Find("opcion=14", 0, 1, 1)

							If Not Rs.eof Then
								 BajaDispensarios = True
							End If
							
							Rs.Find("opcion=41", 0, 1, 1)
							If Not Rs.eof Then
								MenuUsuarios = True
							End If
							
							Rs.Find("opcion=42", 0, 1, 1)
							If Not Rs.eof Then
								SegUsuarios = True
							End If

							Rs.Find("opcion=43", 0, 1, 1)
							If Not Rs.eof Then
								ReporteUsuario = True
							End If
							Rs.Find("opcion=51", 0, 1, 1)
							If Not Rs.eof Then
								RegBitacora = True
							End If

							Rs.Find("opcion=53", 0, 1, 1)
							If Not Rs.eof Then
								MenuCorteTurno = True
							End If
							Rs.Find("opcion=55", 0, 1, 1)
							If Not Rs.eof Then
								CambioPrecios = True   
							End If
							
							Rs.Find("opcion=57", 0, 1, 1)
							If Not Rs.eof Then
								CambioModoOperacion = True
							End If
							
							Rs.Find("opcion=63", 0, 1, 1)
							If Not Rs.eof Then
								CambioModoVenta = True
							End If
							Rs.Find("opcion=67", 0, 1, 1)
							If Not Rs.eof Then
								Autoservicio = True
							End If
							
							Rs.Find("opcion=69", 0, 1, 1)
							If Not Rs.eof Then
								ModifCores = True
							End If
							Rs.Find("opcion=71", 0, 1, 1)
							If Not Rs.eof Then
							    FacturacionRapida = True
							End If
							Rs.Find("opcion=73", 0, 1, 1)
							If Not Rs.eof Then
								FacturacionTickets = True
							End If
							Rs.Find("opcion=75", 0, 1, 1)
							If Not Rs.eof Then
								FacturacionPorciento = True
							End If
							Rs.Find("opcion=77", 0, 1, 1)
							If Not Rs.eof Then
								ReporteFacturacion = True
							End If
							Rs.Find("opcion=79", 0, 1, 1)
							If Not Rs.eof Then
								SerieFacturas = True
							End If
							
							Rs.Find("opcion=83", 0, 1, 1)
							If Not Rs.eof Then
								Promociones = True
							End If
							
							Rs.Find("opcion=89", 0, 1, 1)
							If Not Rs.eof Then
								CatalogoAsociados = True
							End If
							
							Rs.Find("opcion=91", 0, 1, 1)
							If Not Rs.eof Then
								Cobros = True
							End If
							
							
							Rs.Find("opcion=101", 0, 1, 1)
							If Not Rs.eof Then
								FacturasVenta = True
							End If
							Rs.Find("opcion=139", 0, 1, 1)
							If Not Rs.eof Then
								PagoElectronico = True
							End If
							
							Rs.Find("opcion=103", 0, 1, 1)
							If Not Rs.eof Then
								EdoCuentas = True
							End If
							
							Rs.Find("opcion=105", 0, 1, 1)
							If Not Rs.eof Then
								AdminPedidos = True
							End If
							Rs.Find("opcion=107", 0, 1, 1)
							If Not Rs.eof Then
								ReimpresionTickets = True
							End If
							Rs.Find("opcion=109", 0, 1, 1)
							If Not Rs.eof Then
								AdminClientes = True
							End If
							Rs.Find("opcion=110", 0, 1, 1)
							If Not Rs.eof Then
								RecepManual = True
							End If

							Rs.Close()
							
						  	'ver si es FacturacionElectronica
							sql = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
							Session("FacturacionElectronica") = "0"
							RS1.Open(sql, MyConn2, 2, 3)
							While Not RS1.EOF
								If (RS1("FE").Value = "1" OR RS1("FE").Value = "2") Then
									Session("FacturacionElectronica") = "1"
									If RS1("FE").Value = "1" Then
										Session("MetodoFacturacionE") = "BUZONFISCAL"
									Else
										Session("MetodoFacturacionE") = ""
									End If
								Else
									Session("FacturacionElectronica") = "0"
									Session("MetodoFacturacionE") = ""
								End If
						
								RS1.movenext()
							End While
						
							RS1.close()
						
							MyConn2.Close()
			End If%>
	</script> 
	    <script language="JavaScript" src="/coves/javascripts/ajax_facturas.js"></script>
		<script language="JavaScript" src="/coves/milonic/milonic_src.js"></script>
		<script language="JavaScript" src="/coves/milonic/mmenuc4_gas.js"></script>
<script language="javascript">
with(milonic=new menuname("Reportes")){
margin=3;
style=vertStyle;
top="offset=2";
<%If EdoCuentas = True Then%>
aI("text=Existencias;url=/coves/tanques/existencias/existencia.aspx;");
aI("text=Existencia a una Fecha;url=/coves/tanques/existencias/existencia_auna_fecha.aspx;");
<%End If%><%If AdminPedidos = True Then%>
aI("text=Recepciones;url=/coves/tanques/recepciones/recepcion.aspx;");
<%End If%>
aI("text=---------;url=;");
aI("text=Cerrar Session;url=/coves/coves.aspx?abandon=1;");
aI("text=Salir;url=/coves/comunes/salir.asp;");
}

with(milonic=new menuname("Reportes")){
margin=3;
style=vertStyle;
top="offset=2";
<%If CambioModoOperacion = True Then%>
aI("text=Reportes Generales;url=/coves/dispensarios/reporte_ventas.aspx;");
<%End If%><%If CambioModoVenta = True Then%>
aI("text=Reportes Personalizados;url=/coves/reportes/reportespersonalizados/reportes_personalizados.aspx;");
<%End If%>
}
<%If RecepManual = True Then%>
aI("text=Capturar Recepciones;url=/coves/tanques/adminrecepciones/admin_recep.aspx;");
<%End If%><%If ModifCores = True Then%>
aI("text=Productos;url=/coves/gasolinera/productos/listar_productos.aspx;");
<%End If%><%If ReporteUsuario = True Then%>
aI("text=Usuarios;url=/coves/usuarios/listar_usuarios.aspx;");
<%End If%><%If Cobros = True Then%>
aI("text=Registro Bitacora;url=/coves/gasolinera/registrobitacora/reg_bitacora.aspx;");
<%End If%>
<%If AdminClientes = True Then%>
aI("text=Recepcion Manual;url=/coves/tanques/adminrecepciones/recepcion_nueva.aspx;");
<%End If%><%If CambioModoVenta = True Then%>
aI("text=Reportes Perzonalizados;url=/coves/reportes/reportespersonalizados/listar_formatos_reportes.aspx;");
<%End If%><%If Cobros = True Then%>
aI("text=Precios;url=/coves/gasolinera/precios/precio_unidad.aspx;");
aI("text=Abastecimiento Camiones;url=/coves/gasolinera/descargacombustible/abastecimiento_camiones.aspx;");
aI("text=Aumentar Volumen Tanque;url=/coves/gasolinera/volumentanque/aumentar_volumen_tanque.aspx;");
<%End If%>
aI("text=---------;url=;");
<%If MenuCorteTurno = True Then%>
aI("showmenu=cortesturno;text=Cortes de Turno;");
<%End If%><%If ReimpresionTickets = True Then%>
aI("text=Estado de Dispensarios;url=/coves/dispensarios/estado_dispensarios.aspx;");
	<%End If%><%If CambioPrecios = True Then%>
aI("text=Cambio de Precios;url=/coves/gasolinera/cambiosprecio/listar_cambios_precio.aspx;");
<%End If%><%If FacturacionRapida = True Then%>
aI("text=Cambio Modo Operacion;url=/coves/gasolinera/modooperacion/listar_modo_operacion.aspx;");
<%End If%><%If FacturacionTickets = True Then%>
aI("text=Cambio Modo Venta;url=/coves/gasolinera/modooperacion/listar_modo_venta.aspx;");
<%End If%>
aI("text=Pantalla de Operacion;url=/coves/gasolinera/operacion/ventascombustibles/ventas_tarjetas_coves.aspx;");
aI("text=Ventas Manuales;url=/coves/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx;");
<%If PagoElectronico = True Then%> 
aI("text=Transaccion de Pago Electronico;url=/coves/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;");
<%End If%><%If FacturasVenta = True Then%>
aI("text=ReImpresion Tickets;url=/coves/gasolinera/reimpresion_tickets/reimpresion_tickets.aspx;");
<%End If%><%If TipoAutoservicio = 0 And Autoservicio = True Then%>
aI("text=Autoservicio;url=/coves/comunes/abrir_autoservicio.htm;");
<%End If%>
}
<%If SerieFacturas = True Then%>
aI("text=Facturacion Rapida;url=/coves/facturacion/listar_empresas_factura.aspx?opcion=1;");
aI("text=Facturacion Porciento;url=/coves/facturacion/cobrar1porciento/cobrar1porciento.aspx;");
<%End If%><%If FacturacionPorciento = True Then%>
aI("text=Facturacion Tickets;url=/coves/facturacion/listar_empresas_factura.aspx?opcion=2;");
<%End If%><%If SerieFacturas = True Then%>
 aI("text=Reporte para Factura Mensual;url=/coves/facturacion/factura_mensual/factura_mensual.aspx;");
 <%End If%><%If Promociones = True Then%>	 
 aI("text=ReImpresion Facturas;url=/coves/facturacion/reimpresion.aspx;");
 <%End If%><%If CatalogoAsociados = True Then%>
 aI("text=Mantenimiento Facturas;url=/coves/facturacion/listar_solo_facturas.aspx;");
 aI("text=Estatus Facturas Electronicas;url=/coves/facturacion/estatus_factura_electronica.aspx;");
 <%End If%><%If SerieFacturas = True Or FacturacionPorciento = True Or ReporteFacturacion = True Then%>
 aI("text=Series de Facturas;url=/coves/facturacion/series_facturas.aspx;");
 <%End If%><%If Cobros = True Then%>
 aI("text=Formato de Facturas;url=/coves/facturacion/formatos.aspx;");
 aI("text=Comentarios;url=/coves/facturacion/comentarios.aspx;");
 <%End If%>
with(milonic=new menuname("cortesturno"))
{
margin=3;
style=vertStyle;
aI("text=Consultar Corte de Turno Actual;url=/coves/gasolinera/corteturno/listar_corte_turno_actual.aspx;");
		function Subm()
		{
		    document.forma.BtnEsteMomento.disabled = true;
		    document.forma.BtnSiguiente.disabled = true;
		}
		function VerVentanita()
		{
			var Ventanita;
			Ventanita=open("Imprimir.asp","Imprimir","toolbar=0,scrollbars=1");
			Ventanita.moveTo(0,0)
			Ventanita.resizeTo(760,580)
		}
	
	</script>
	</HEAD>
<body  >
		<p align="center"><MsgBox:MsgBox id="Mensaje" runat="server"></MsgBox:MsgBox><asp:Label id="Titulo" runat="server">Emisión de Corte de Turno</asp:Label></p>
		<form runat="server" id="forma" name="forma" onsubmit="subm();">
			<input type="hidden" name="CSobreNombre" value="<%=Server.HtmlEncode(Request("CSobreNombre"))%>"> 
<input type="hidden" name="CClave" value="<%=Server.HtmlEncode(Request("CClave"))%>">
<input type="hidden" name="NumEs" value="<%=Server.HtmlEncode(Request("NumEs"))%>">

			<table class="TablaSecAzul" align="center">
				<tr bgColor="#000099">
					<td align="middle" width="80%"></td>
					<td width="20%">Usuario:<asp:Label id="LUsuario" runat="server"></asp:Label>&nbsp;</td>
				</tr>
				<tr>
					<td><select id="PosDisp" multiple size="15" name="PosDisp" runat="server">
												</select>
											</td>
										</tr>
									</table>
								</td>
								<td>
									<table class="TablaAncha">
										<tr>
											<td>&nbsp;</td>
										</tr>
										<tr>
											<td align="middle"><select id="PosAut" multiple size="15" name="PosAut" runat="server">
												</select>
											</td>
										</tr>
										<tr>
											<td align="middle"><asp:requiredfieldvalidator id="RequiredFieldValidator1" runat="server" ErrorMessage="Agregar Posicion" ControlToValidate="PosAut"></asp:requiredfieldvalidator></td>
								<td><asp:textbox id="CFechaHasta" runat="server" Columns="8" MaxLength="10"></asp:textbox>&nbsp;</td>
								<td><asp:Textbox id="CHoraHasta" runat="server" Columns="1" MaxLength="4"></asp:Textbox></td>
								<td><asp:requiredfieldvalidator id="VFechaHasta" runat="server" ErrorMessage="*" ControlToValidate="CFechaHasta"></asp:requiredfieldvalidator><asp:requiredfieldvalidator id="VHoraHasta" runat="server" ErrorMessage="*" ControlToValidate="CHoraHasta"></asp:requiredfieldvalidator><asp:comparevalidator id="REFechaHasta" runat="server" ErrorMessage="dd-mm-aaaa" ControlToValidate="CFechaHasta"
													Operator="GreaterThan" ValueToCompare="01-01-2003" Type="Date"></asp:comparevalidator><asp:comparevalidator id="REFechaHasta2" runat="server" ErrorMessage="dd-mm-aaaa" ControlToValidate="CFechaHasta"
													Operator="LessThanEqual" Type="Date"></asp:comparevalidator><asp:regularexpressionvalidator id="REHoraHasta" runat="server" ErrorMessage="hhmm" ControlToValidate="CHoraHasta"
													ValidationExpression="(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"></asp:regularexpressionvalidator></td>
							</tr>
						</table>
					</td>
					<td align="right">
						<asp:Button Runat="server" ID="BtnEsteMomento" Text="Aplicar corte en este Momento" /></td>
				</tr>
				<tr>
					<td colSpan="2">
						<hr>
					</td>
				</tr>
				<tr>
					<td align="right" colSpan="2"><asp:Button Runat="server" ID="BtnAtras" Enabled="False" Text="<Atras" Width="100px" /><asp:Button Runat="server" ID="BtnSiguiente" Text="Siguiente>" Width="100px" />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;
						<INPUT id="BtnCancelar" type="button" value="Cancelar" name="BtnCancelar">&nbsp;&nbsp;&nbsp;&nbsp;
					</td>
				</tr>
				<tr>
					<td colSpan="2">&nbsp;</td>
				</tr>
			</table>
		</form>
	</body>
</HTML>
