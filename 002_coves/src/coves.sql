-- The tables that the site's SQL reads and writes. The stand-in SQL Server creates them in a new database file.
CREATE TABLE TPosCarga (NumPosCarga INTEGER, NumEs INTEGER, EstadoActual INTEGER, Producto INTEGER, Prepago REAL, ModoOperacion INTEGER, NumUsuario INTEGER, PumpNumberEnabler INTEGER);
CREATE TABLE TEstaciones (NumEs INTEGER, Siglas TEXT);
CREATE TABLE TUsuariosCoves (NumUsuarioCoves INTEGER);
CREATE TABLE TOpcionesAut (NumUsuario INTEGER, Opcion INTEGER);
CREATE TABLE TConfiguracion (Variable TEXT, Valor TEXT);
