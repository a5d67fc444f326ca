-- The tables that the site's SQL reads and writes. The stand-in SQL Server creates them in a new database file.
CREATE TABLE TPosCarga (NumPosCarga INTEGER, NumEs INTEGER, EstadoActual INTEGER, Producto INTEGER, Prepago REAL, ModoOperacion INTEGER, NumUsuario INTEGER, PumpNumberEnabler INTEGER);
CREATE TABLE TEstaciones (NumEs INTEGER, Siglas TEXT, RazonSocial TEXT);
CREATE TABLE TUsuariosCoves (NumUsuarioCoves INTEGER, SobreNombre TEXT, Clave TEXT);
CREATE TABLE TOpcionesAut (NumUsuario INTEGER, Opcion INTEGER);
CREATE TABLE TConfiguracion (Variable TEXT, Valor TEXT);
CREATE TABLE TDispensarios (NumDispensario INTEGER, Descripcion TEXT, DireccionIP TEXT, MAC TEXT, VersionCODI TEXT, EstadoConexion INTEGER);
CREATE TABLE TImpresoras (NumImpresora INTEGER, Descripcion TEXT, NombreODireccion TEXT, MAC TEXT, EstadoConexion INTEGER);
CREATE TABLE TVersiones (Programa TEXT, Version TEXT);
CREATE TABLE TSeriesFacturas (Serie TEXT, FolioInicial INTEGER, FolioFinal INTEGER);
CREATE TABLE TFacturas (Serie TEXT, Folio INTEGER);
