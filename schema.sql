DROP DATABASE IF EXISTS bridge;
CREATE DATABASE bridge;
GRANT ALL ON bridge.* TO bridge@'127.0.0.1' IDENTIFIED BY 'bridge';
USE bridge;
CREATE TABLE usuarios_categorias (usc_Codigo VARCHAR(9) PRIMARY KEY, usc_Descripcion TEXT);
CREATE TABLE usuarios_administra (usa_Codigo VARCHAR(9) PRIMARY KEY, usa_Descripcion TEXT);
CREATE TABLE usuarios (usu_Usuario VARCHAR(9) PRIMARY KEY, usu_Clave TEXT, usu_Nombre TEXT, usu_Apellido TEXT,
  usu_Mail TEXT, usu_Pais TEXT, usu_Categoria TEXT, usu_Administra TEXT, usu_Activo BOOL);
INSERT INTO usuarios_categorias VALUES ('Admin', 'Supervisor'), ('Normal', 'Lector');
INSERT INTO usuarios_administra VALUES ('AR', 'Argentina'), ('UY', 'Uruguay');
INSERT INTO usuarios VALUES ('admin', 'admin', 'Ana', 'Ruiz', 'ana@x.test', 'Uruguay', 'Admin', 'UY', 1),
  ('juan', 'juan', 'Juan', 'Perez', 'juan@x.test', 'Argentina', 'Normal', 'AR', 1),
  ('luis', 'luis', 'Luis', NULL, NULL, 'Uruguay', 'Normal', 'UY', 0);
