-- Registration database read and written by the program (cargarFiles, actualizarFiles, frmRegistro),
-- and the local account that the "conexion" setting in App.config uses.
CREATE DATABASE IF NOT EXISTS expedientes;

CREATE TABLE IF NOT EXISTS expedientes.registro_tools (
    NOMBRE VARCHAR(100),
    CORREO VARCHAR(100),
    TELEFONO VARCHAR(20),
    EQUIPO VARCHAR(100),
    FECHA_REGISTRO VARCHAR(10),
    FILES INT NOT NULL DEFAULT 0
);

CREATE USER IF NOT EXISTS 'xmltotxt'@'localhost' IDENTIFIED BY 'xmltotxt';
CREATE USER IF NOT EXISTS 'xmltotxt'@'127.0.0.1' IDENTIFIED BY 'xmltotxt';
GRANT SELECT, INSERT, UPDATE ON expedientes.registro_tools TO 'xmltotxt'@'localhost';
GRANT SELECT, INSERT, UPDATE ON expedientes.registro_tools TO 'xmltotxt'@'127.0.0.1';
