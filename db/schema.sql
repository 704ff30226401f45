-- Database schema of the shipment program: every table and column that the SQL in src/*.vb
-- reads or writes, with the fixed reference rows the code compares against.
-- Target: MariaDB 10.11 (or MySQL) with sql_mode '' (the code relies on the old lax mode).
CREATE DATABASE IF NOT EXISTS intranet CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE intranet;
SET NAMES utf8mb4;

-- Staff and their contact data -------------------------------------------------------------

-- autenticarLDAP matches the login e-mail against email; emails_zimbra (through id_email)
-- holds the address used for mails. dni_num is the PDF base name in SubirArchivos.
CREATE TABLE empleados (
  cod_empleado INT NOT NULL PRIMARY KEY,
  nombre_completo VARCHAR(150) NOT NULL,
  email VARCHAR(150) NULL,
  id_email INT NULL,
  is_activo_doraemon INT NULL,
  tlf_largo VARCHAR(20) NULL,
  id_delegacion_por_defecto INT NULL,
  dni_num VARCHAR(20) NULL,
  dni_sf VARCHAR(20) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE emails_zimbra (
  id_email INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  email VARCHAR(150) NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE lineas_telefonicas (
  id_linea INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  num_largo VARCHAR(20) NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- f_fin NULL is the line the employee holds now.
CREATE TABLE historico_lineas_empleados (
  id_historico INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_empleado INT NOT NULL,
  id_linea INT NOT NULL,
  f_inicio DATE NULL,
  f_fin DATE NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Permissions read by Panelinicio.recuperar_permisos; user_id is empleados.cod_empleado.
CREATE TABLE permissions (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  slug VARCHAR(100) NOT NULL,
  name VARCHAR(150) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE permission_user (
  permission_id INT NOT NULL,
  user_id INT NOT NULL,
  PRIMARY KEY (permission_id, user_id)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE permission_role (
  permission_id INT NOT NULL,
  role_id INT NOT NULL,
  PRIMARY KEY (permission_id, role_id)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE role_user (
  role_id INT NOT NULL,
  user_id INT NOT NULL,
  PRIMARY KEY (role_id, user_id)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Employees whose shipments a requester sees as his own (SolicitudPorteBasica.ExportarExcel obtener_grupo_empleados).
CREATE TABLE prts_grupos_solicitantes (
  id_grupo_solicitante INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  cod_empleado INT NOT NULL,
  grupo VARCHAR(100) NOT NULL,
  f_eliminar DATETIME NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Company lookups --------------------------------------------------------------------------

CREATE TABLE delegaciones (
  id_delegacion INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  cod_delegacion VARCHAR(10) NULL,
  delegacion VARCHAR(100) NOT NULL,
  id_empresa INT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- cod_prov is the two-digit code ('07', '35', '38' are compared); provincia is the name that
-- prts_direcciones_envio.provincia and prts_zonas_envio.provincia hold.
CREATE TABLE provincias (
  cod_prov CHAR(2) NOT NULL PRIMARY KEY,
  provincia VARCHAR(100) NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE provincias2 (
  cod_prov CHAR(2) NOT NULL PRIMARY KEY,
  provincia VARCHAR(100) NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE asuntos (
  id_asunto INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  asunto VARCHAR(150) NOT NULL,
  estado_asunto_libro VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE subasuntos (
  id_subasunto INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  subasunto VARCHAR(50) NOT NULL,
  nombre_subasunto VARCHAR(150) NULL,
  id_asunto INT NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- id_ubicacion_orig / id_ubicacion_dest are compared with the chosen asunto id.
CREATE TABLE albaranes (
  id_albaran INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  cod_albaran VARCHAR(50) NOT NULL,
  fh_creacion DATETIME NULL,
  id_ubicacion_orig INT NULL,
  id_ubicacion_dest INT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE inventario (
  idProducto INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  num_inv VARCHAR(50) NULL,
  nombre_old VARCHAR(150) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Carriers: agencia is compared as 'MRW', 'SEUR', 'TNT' and 'Nacex' (tracking links).
CREATE TABLE agencias_de_transporte (
  id_agencia INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  agencia VARCHAR(100) NOT NULL,
  telefono VARCHAR(30) NULL,
  email_agencia VARCHAR(150) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Delivery slots: servicio is the slot text ("08:30" ... "19:00").
CREATE TABLE prts_servicios (
  id_servicios INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  servicio VARCHAR(50) NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE prts_horarios (
  id_horario INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  horario VARCHAR(50) NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Addresses: tipo is 'Solvirel', 'Proveedor' or 'Cliente'; provincia is the province name.
CREATE TABLE prts_direcciones_envio (
  id_direccionDelegacion INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  nombre_direccion VARCHAR(150) NOT NULL,
  id_delegacion INT NULL,
  calle VARCHAR(150) NULL,
  numero VARCHAR(20) NULL,
  escalera VARCHAR(20) NULL,
  puerta VARCHAR(20) NULL,
  localidad VARCHAR(100) NULL,
  cod_postal VARCHAR(10) NULL,
  provincia VARCHAR(100) NULL,
  pais VARCHAR(100) NULL,
  tipo VARCHAR(20) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- External contacts: their ids stay above 1000000 (seven digits), which is how the code tells
-- them from employee codes in prts_elementos_ruta.Persona_contacto.
CREATE TABLE prts_contactos_externos (
  id_contacto_externo INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  nombre_completo VARCHAR(150) NOT NULL,
  telefono VARCHAR(30) NULL,
  email VARCHAR(150) NULL,
  id_direccionDelegacion INT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 AUTO_INCREMENT=1000001;

-- Shipments ("portes") ---------------------------------------------------------------------

-- One row per revision of a shipment; id_propio is the shipment number.
CREATE TABLE prts_cabecera_portes (
  id_porte_cabecera INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_propio INT UNSIGNED NOT NULL,
  revision_porte INT NOT NULL DEFAULT 0,
  id_asunto INT NULL,
  solicitante INT NULL,
  fecha DATETIME NULL,
  palabra_clave VARCHAR(255) NULL,
  clasificacion_envio VARCHAR(100) NULL,
  observaciones TEXT NULL,
  id_albaran INT NULL,
  id_inventario INT NULL,
  id_subasunto INT NULL,
  casado INT NOT NULL DEFAULT 0,
  factura VARCHAR(50) NULL,
  fecha_factura DATE NULL,
  importe_factura DECIMAL(12,2) NULL,
  empleado_casar INT NULL,
  fecha_casar DATETIME NULL,
  KEY (id_propio, revision_porte)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- id_porte_cabecera here is the shipment number (prts_cabecera_portes.id_propio).
CREATE TABLE prts_datos_porte (
  id_porte INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_porte_cabecera INT NOT NULL,
  revision_porte INT NOT NULL DEFAULT 0,
  id_ruta INT NULL,
  transporte VARCHAR(50) NULL,
  entrega_agencia VARCHAR(100) NULL,
  entrega_servicio VARCHAR(50) NULL,
  codigo_agencia INT NULL,
  prioridad_entrega VARCHAR(100) NULL,
  otros_destinatarios TEXT NULL,
  alquiler_diario VARCHAR(50) NULL,
  numero_seguimiento VARCHAR(100) NULL,
  incluye_BEE VARCHAR(255) NULL,
  KEY (id_porte_cabecera, revision_porte)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE prts_tipos_estado (
  id_tipo_estado INT NOT NULL PRIMARY KEY,
  tipo_estado VARCHAR(50) NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- State history; the row with fecha_fin NULL is the current state of shipment id_propio.
CREATE TABLE prts_estados_porte (
  id_estado_porte INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_propio INT NOT NULL,
  id_tipo_estado INT NOT NULL,
  fecha_inicio DATETIME NULL,
  fecha_fin DATETIME NULL,
  revision INT NULL,
  cod_empleado INT NULL,
  KEY (id_propio, fecha_fin)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Origen / Destino are prts_direcciones_envio ids.
CREATE TABLE prts_ruta (
  id_ruta INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_porte_cabecera INT NULL,
  Creado_por INT NULL,
  Fecha_creacion DATE NULL,
  Origen INT NULL,
  Destino INT NULL,
  Fecha_salida DATE NULL,
  Fecha_entrada DATE NULL,
  Camion VARCHAR(100) NULL,
  Observaciones TEXT NULL,
  empleado_modificar INT NULL,
  fecha_modificar DATETIME NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- odp is 'Origen', 'Destino' or an intermediate point; Persona_contacto is an employee code,
-- an external contact id (> 1000000) or 0.
CREATE TABLE prts_elementos_ruta (
  id_elemento_ruta INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_ruta INT NOT NULL,
  odp VARCHAR(50) NOT NULL,
  id_direccionDelegacion INT NULL,
  Persona_contacto INT NULL,
  Fecha_llegada DATE NULL,
  Horario VARCHAR(100) NULL,
  de_o VARCHAR(10) NULL,
  a_o VARCHAR(10) NULL,
  de_d VARCHAR(10) NULL,
  a_d VARCHAR(10) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Packages. The column order matters: FormPortes reads "bl.*" by position (orden_bulto at 21,
-- and the 84 columns of Bultos' INSERT after id_bulto); the audit columns come last.
CREATE TABLE prts_bultos (
  id_bulto INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_porte_cabecera INT NULL,
  revision_porte INT NULL,
  id_ruta INT NULL,
  origen INT NULL,
  destino INT NULL,
  largo INT NULL,
  alto INT NULL,
  ancho INT NULL,
  peso INT NULL,
  dimensiones DECIMAL(12,2) NULL,
  volumen DECIMAL(12,3) NULL,
  tipo_bulto VARCHAR(100) NULL,
  apilable VARCHAR(50) NULL,
  fragil VARCHAR(50) NULL,
  documentacion VARCHAR(50) NULL DEFAULT 'No',
  medios_carga VARCHAR(255) NULL,
  medios_descarga VARCHAR(255) NULL,
  aereo_maritimo VARCHAR(50) NULL,
  paletizado VARCHAR(50) NULL,
  tipo_contenedor VARCHAR(50) NULL,
  orden_bulto INT UNSIGNED NULL,
  clasificacion VARCHAR(100) NULL,
  MRW_0830pb DECIMAL(10,2) NULL DEFAULT 0, MRW_1000pb DECIMAL(10,2) NULL DEFAULT 0, MRW_1200pb DECIMAL(10,2) NULL DEFAULT 0,
  MRW_1400pb DECIMAL(10,2) NULL DEFAULT 0, MRW_1900pb DECIMAL(10,2) NULL DEFAULT 0,
  MRW_0830s40_60 DECIMAL(10,2) NULL DEFAULT 0, MRW_1000s40_60 DECIMAL(10,2) NULL DEFAULT 0, MRW_1200s40_60 DECIMAL(10,2) NULL DEFAULT 0,
  MRW_1400s40_60 DECIMAL(10,2) NULL DEFAULT 0, MRW_1900s40_60 DECIMAL(10,2) NULL DEFAULT 0,
  MRW_0830s60_80 DECIMAL(10,2) NULL DEFAULT 0, MRW_1000s60_80 DECIMAL(10,2) NULL DEFAULT 0, MRW_1200s60_80 DECIMAL(10,2) NULL DEFAULT 0,
  MRW_1400s60_80 DECIMAL(10,2) NULL DEFAULT 0, MRW_1900s60_80 DECIMAL(10,2) NULL DEFAULT 0,
  MRW_0830sa_m DECIMAL(10,2) NULL DEFAULT 0, MRW_1000sa_m DECIMAL(10,2) NULL DEFAULT 0, MRW_1200sa_m DECIMAL(10,2) NULL DEFAULT 0,
  MRW_1400sa_m DECIMAL(10,2) NULL DEFAULT 0, MRW_1900sa_m DECIMAL(10,2) NULL DEFAULT 0,
  MRW_0830sotros DECIMAL(10,2) NULL DEFAULT 0, MRW_1000sotros DECIMAL(10,2) NULL DEFAULT 0, MRW_1200sotros DECIMAL(10,2) NULL DEFAULT 0,
  MRW_1400sotros DECIMAL(10,2) NULL DEFAULT 0, MRW_1900sotros DECIMAL(10,2) NULL DEFAULT 0,
  SEUR_0830pb DECIMAL(10,2) NULL DEFAULT 0, SEUR_1000pb DECIMAL(10,2) NULL DEFAULT 0, SEUR_1330pb DECIMAL(10,2) NULL DEFAULT 0, SEUR_1900pb DECIMAL(10,2) NULL DEFAULT 0,
  SEUR_0830sfijo DECIMAL(10,2) NULL DEFAULT 0, SEUR_1000sfijo DECIMAL(10,2) NULL DEFAULT 0, SEUR_1330sfijo DECIMAL(10,2) NULL DEFAULT 0, SEUR_1900sfijo DECIMAL(10,2) NULL DEFAULT 0,
  SEUR_0830scomb DECIMAL(10,2) NULL DEFAULT 0, SEUR_1000scomb DECIMAL(10,2) NULL DEFAULT 0, SEUR_1330scomb DECIMAL(10,2) NULL DEFAULT 0, SEUR_1900scomb DECIMAL(10,2) NULL DEFAULT 0,
  SEUR_0830sa_m DECIMAL(10,2) NULL DEFAULT 0, SEUR_1000sa_m DECIMAL(10,2) NULL DEFAULT 0, SEUR_1330sa_m DECIMAL(10,2) NULL DEFAULT 0, SEUR_1900sa_m DECIMAL(10,2) NULL DEFAULT 0,
  SEUR_0830sotros DECIMAL(10,2) NULL DEFAULT 0, SEUR_1000sotros DECIMAL(10,2) NULL DEFAULT 0, SEUR_1330sotros DECIMAL(10,2) NULL DEFAULT 0, SEUR_1900sotros DECIMAL(10,2) NULL DEFAULT 0,
  SEUR_0830ssabado DECIMAL(10,2) NULL DEFAULT 0, SEUR_1000ssabado DECIMAL(10,2) NULL DEFAULT 0, SEUR_1330ssabado DECIMAL(10,2) NULL DEFAULT 0, SEUR_1900ssabado DECIMAL(10,2) NULL DEFAULT 0,
  SEUR_0830s3000 DECIMAL(10,2) NULL DEFAULT 0, SEUR_1000s3000 DECIMAL(10,2) NULL DEFAULT 0, SEUR_1330s3000 DECIMAL(10,2) NULL DEFAULT 0, SEUR_1900s3000 DECIMAL(10,2) NULL DEFAULT 0,
  SEUR_0830snpal DECIMAL(10,2) NULL DEFAULT 0, SEUR_1000snpal DECIMAL(10,2) NULL DEFAULT 0, SEUR_1330snpal DECIMAL(10,2) NULL DEFAULT 0, SEUR_1900snpal DECIMAL(10,2) NULL DEFAULT 0,
  Camionpb DECIMAL(10,2) NULL DEFAULT 0, Camions1 DECIMAL(10,2) NULL DEFAULT 0, Camions2 DECIMAL(10,2) NULL DEFAULT 0, Camionsa_m DECIMAL(10,2) NULL DEFAULT 0,
  PersonaDestino VARCHAR(150) NULL,
  empleado_crear INT NULL,
  fecha_crear DATETIME NULL,
  empleado_modifica INT NULL,
  fecha_modofica DATETIME NULL,
  empleado_elimina INT NULL,
  fecha_elimina DATETIME NULL,
  KEY (id_porte_cabecera),
  KEY (id_ruta)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Waiting packages; fecha_envio NULL = not yet sent; bulto_independiente is 'NO' or 'SI'.
CREATE TABLE prts_bulto_espera (
  id_bulto_espera INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  origen INT NULL,
  destino INT NULL,
  largo INT NULL,
  alto INT NULL,
  ancho INT NULL,
  peso INT NULL,
  dimensiones DECIMAL(12,2) NULL,
  volumen DECIMAL(12,3) NULL,
  tipo_bulto VARCHAR(100) NULL,
  apilable VARCHAR(50) NULL,
  fragil VARCHAR(50) NULL,
  paletizado VARCHAR(50) NULL,
  persona_contacto_origen INT NULL,
  persona_contacto_destino INT NULL,
  asunto INT NULL,
  fecha_entrega DATE NULL,
  coste_estimado DECIMAL(10,2) NULL,
  bulto_independiente VARCHAR(2) NULL,
  clasificacion VARCHAR(100) NULL,
  medios_carga VARCHAR(255) NULL,
  medios_descarga VARCHAR(255) NULL,
  id_porte_propio INT NULL,
  revision INT NULL,
  id_ruta INT NULL,
  id_bulto INT NULL,
  fecha_envio DATE NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Split of a package's cost among subjects; read by position (2 = id_asunto, 3 = porcentaje).
CREATE TABLE prts_porcentajecostebulto (
  id_porcentajecostebulto INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_bulto INT NOT NULL,
  id_asunto INT NULL,
  porcentaje INT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Per-package carrier costs; importe holds the text the code writes ("12.50") and later
-- edits with Replace, so it is a string.
CREATE TABLE prts_coste_bulto_ag (
  id_coste_bulto_ag INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_propio INT NULL,
  revision INT NULL,
  id_bulto INT NULL,
  id_agencia INT NULL,
  servicio VARCHAR(50) NULL,
  concepto VARCHAR(100) NULL,
  importe VARCHAR(20) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Per-shipment carrier costs; the amounts arrive as FormatNumber text and are read back with Val.
CREATE TABLE prts_coste_transportistas (
  id_coste_transportista INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_propio INT NOT NULL,
  revision INT NOT NULL,
  id_agencia INT NOT NULL,
  precio_base VARCHAR(20) NULL,
  disponibilidad VARCHAR(20) NULL,
  suplemento VARCHAR(20) NULL,
  aereo_maritimo VARCHAR(20) NULL,
  total VARCHAR(20) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE prts_presupuesto (
  id_presupuesto INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_porte_cabecera INT NOT NULL,
  revision_porte INT NULL,
  id_ruta INT NULL,
  id_agencia INT NULL,
  importe DECIMAL(12,2) NULL,
  plazo_entrega INT NULL,
  fecha_entrega DATE NULL,
  declina INT NULL,
  observaciones TEXT NULL,
  id_empleado_crear INT NULL,
  fecha_crear DATETIME NULL,
  id_empleado_modifica INT NULL,
  fecha_modifica DATETIME NULL,
  id_empleado_elimina INT NULL,
  fecha_elimina DATETIME NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE prts_estados_incidencias (
  id_estado_incidencias INT NOT NULL PRIMARY KEY,
  estado_incidencia VARCHAR(50) NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE prts_incidencias (
  id_incidencia INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_propio INT NOT NULL,
  responsable VARCHAR(20) NULL,
  estado_incidencia INT NULL,
  observaciones TEXT NULL,
  fecha_inicio DATE NULL,
  fecha_fin DATE NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Carrier zones per origin province (cod_prov) and destination (provincia / cod_provincia).
CREATE TABLE prts_zonas_envio (
  id_zona_envio INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  origen CHAR(2) NOT NULL,
  provincia VARCHAR(100) NOT NULL,
  cod_provincia CHAR(2) NOT NULL,
  tipo_mrw VARCHAR(50) NOT NULL,
  tipo_seur VARCHAR(50) NOT NULL,
  tipo_nacex VARCHAR(50) NOT NULL,
  tipo_tnt VARCHAR(50) NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Carrier price list. adicional is NULL for a base price, 'adicional'/'ADICIONAL' for the
-- per-step extra and 'EXCESO' for NACEX's oversize charge; dimensiones is MRW's size bracket.
CREATE TABLE prts_preciario (
  id_preciario INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  agencia VARCHAR(20) NOT NULL,
  tarifa VARCHAR(50) NOT NULL,
  servicio VARCHAR(50) NOT NULL,
  denominacion VARCHAR(50) NULL,
  peso INT NULL,
  dimensiones INT NULL,
  zona VARCHAR(50) NULL,
  adicional VARCHAR(20) NULL,
  precio DECIMAL(10,2) NOT NULL,
  KEY (agencia, tarifa, servicio, peso)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Carrier invoice lines (Certificar_Agencia); agencia is the agencias_de_transporte id.
CREATE TABLE prts_facturas_agencias (
  id_linea_factura_agencia INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  porte_agencia VARCHAR(100) NULL,
  fecha_agencia DATE NULL,
  asunto_agencia VARCHAR(255) NULL,
  base_imp_agencia DECIMAL(12,2) NULL,
  origen_agencia VARCHAR(255) NULL,
  num_factura_agencia VARCHAR(50) NULL,
  fecha_factura_agencia DATE NULL,
  empleado_registrar INT NULL,
  fecha_registrar DATETIME NULL,
  archivo_excel VARCHAR(255) NULL,
  num_linea_excel INT NULL,
  agencia INT NULL,
  casado INT NOT NULL DEFAULT 0,
  id_porte_welveren INT NULL,
  clasificacion_envio_welveren VARCHAR(100) NULL,
  asunto_welveren VARCHAR(150) NULL,
  empleado_casar INT NULL,
  fecha_casar DATETIME NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Uploaded files (shipment attachments and course certificates) --------------------------

CREATE TABLE uploads (
  id_upload INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  nombre_fichero VARCHAR(255) NULL,
  extension VARCHAR(20) NULL,
  id_estado INT NULL,
  id_empleado_upload INT NULL,
  id_tipo_fichero INT NULL,
  fh_upload DATETIME NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE prts_uploads_portes (
  id_upload_porte INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_upload INT NOT NULL,
  id_propio INT NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE clientes (
  id_cliente INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  cliente VARCHAR(150) NOT NULL,
  siglas VARCHAR(20) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE periodos_validez (
  id_periodo_validez INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  int_dias INT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE cursos (
  id_curso INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_delegacion INT NULL,
  id_cliente INT NULL,
  curso VARCHAR(150) NOT NULL,
  id_tipo_curso INT NULL,
  siglas VARCHAR(20) NULL,
  id_periodo_validez INT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- id_curso_empleado is the key the INSERT ... ON DUPLICATE KEY UPDATE statements rely on.
CREATE TABLE empleados_uploads_cursos (
  id_curso_empleado INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_empleado INT NULL,
  id_curso INT NULL,
  f_realizacion DATE NULL,
  id_upload INT NULL,
  id_empleado_mod INT NULL,
  fh_ult_mod DATETIME NULL,
  id_empleado_creacion INT NULL,
  fh_creacion DATETIME NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Reference rows the code compares against ------------------------------------------------

-- Shipment states: the ids and names the code writes and tests (1 on creation, 1 -> 2 on
-- request, 2 -> 4 on take-over, 5 -> 6 -> 7 -> 8 -> 12 for carrier milestones and closing;
-- the board leaves out 1, 12 and 13).
INSERT INTO prts_tipos_estado (id_tipo_estado, tipo_estado) VALUES
  (1, 'abierto'),
  (2, 'solicitado'),
  (3, 'con revisión'),
  (4, 'en gestión'),
  (5, 'comunicado agencia'),
  (6, 'recogido'),
  (7, 'seguimiento'),
  (8, 'entregado'),
  (9, 'incidencia'),
  (10, 'solicitada devolución'),
  (11, 'entregado documentación'),
  (12, 'cerrado'),
  (13, 'devuelto');

INSERT INTO prts_estados_incidencias (id_estado_incidencias, estado_incidencia) VALUES
  (1, 'abierta'),
  (2, 'en curso'),
  (3, 'resuelta');

INSERT INTO permissions (id, slug, name) VALUES
  (1, 'ver_gestiones', 'Ver y gestionar todos los portes'),
  (2, 'cambiar_estados', 'Cambiar el estado de un porte');

-- Delivery slots offered in the forms.
INSERT INTO prts_servicios (id_servicios, servicio) VALUES
  (1, '08:30'), (2, '10:00'), (3, '12:00'), (4, '13:30'), (5, '14:00'), (6, '19:00');
