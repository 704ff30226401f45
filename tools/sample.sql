-- Small sample data set, loaded after db/schema.sql, so that a person can log in and reach
-- every screen. Logins (the LDAP entry uid is the part of the e-mail before the "@"):
--   solicitante@empresa.example -> empleados 1001, requester, no ver_gestiones
--   gestor@empresa.example      -> empleados 1002, manager, holds ver_gestiones and cambiar_estados
--   usuario5647@empresa.example / usuario5043@empresa.example -> 5647 / 5043 (see SubirArchivos)
USE intranet;
SET NAMES utf8mb4;

INSERT INTO emails_zimbra (id_email, email) VALUES
  (1, 'solicitante@empresa.example'),
  (2, 'gestor@empresa.example'),
  (3, 'usuario5647@empresa.example'),
  (4, 'usuario5043@empresa.example'),
  (5, 'laura.martin@empresa.example'),
  (6, 'pedro.lopez@empresa.example');

INSERT INTO empleados (cod_empleado, nombre_completo, email, id_email, is_activo_doraemon, tlf_largo, id_delegacion_por_defecto, dni_num, dni_sf) VALUES
  (1001, 'Sara Solicitante Ruiz', 'solicitante@empresa.example', 1, 1, '600100101', 1, '11111111', '11111111H'),
  (1002, 'Gonzalo Gestor Díaz', 'gestor@empresa.example', 2, 1, '600100102', 1, '22222222', '22222222J'),
  (5647, 'Marta Formación Gil', 'usuario5647@empresa.example', 3, 1, '600100103', 1, '33333333', '33333333P'),
  (5043, 'Javier Formación Sanz', 'usuario5043@empresa.example', 4, 1, '600100104', 2, '44444444', '44444444A'),
  (1003, 'Laura Martín Vega', 'laura.martin@empresa.example', 5, 1, '600100105', 1, '55555555', '55555555K'),
  (1004, 'Pedro López Castro', 'pedro.lopez@empresa.example', 6, 1, '600100106', 2, '66666666', '66666666Q');

INSERT INTO lineas_telefonicas (id_linea, num_largo) VALUES
  (1, '600100101'), (2, '600100102'), (3, '600100103'), (4, '600100104'), (5, '600100105'), (6, '600100106');

INSERT INTO historico_lineas_empleados (id_empleado, id_linea, f_inicio, f_fin) VALUES
  (1001, 1, '2023-01-01', NULL), (1002, 2, '2023-01-01', NULL), (5647, 3, '2023-01-01', NULL),
  (5043, 4, '2023-01-01', NULL), (1003, 5, '2023-01-01', NULL), (1004, 6, '2023-01-01', NULL);

-- The manager gets ver_gestiones through a role and cambiar_estados directly.
INSERT INTO permission_role (permission_id, role_id) VALUES (1, 1);
INSERT INTO role_user (role_id, user_id) VALUES (1, 1002);
INSERT INTO permission_user (permission_id, user_id) VALUES (2, 1002);

-- The requester and Laura share a group, so each sees the other's shipments.
INSERT INTO prts_grupos_solicitantes (cod_empleado, grupo, f_eliminar) VALUES
  (1001, 'Obras Madrid', NULL), (1003, 'Obras Madrid', NULL), (1002, 'Gestión de portes', NULL);

INSERT INTO delegaciones (id_delegacion, cod_delegacion, delegacion, id_empresa) VALUES
  (1, 'MAD', 'Madrid', 1), (2, 'COR', 'Coruña', 1), (3, 'SIN', 'Sines', 2), (4, 'SEV', 'Sevilla', 1);

INSERT INTO provincias (cod_prov, provincia) VALUES
  ('07', 'Illes Balears'), ('15', 'A Coruña'), ('28', 'Madrid'), ('35', 'Las Palmas'),
  ('38', 'Santa Cruz de Tenerife'), ('41', 'Sevilla');
INSERT INTO provincias2 (cod_prov, provincia) SELECT cod_prov, provincia FROM provincias;

INSERT INTO asuntos (id_asunto, asunto, estado_asunto_libro) VALUES
  (1, 'Gastos delegación Madrid', 'Gastos Delegacion'),
  (2, 'Obra Hospital Norte', 'En curso'),
  (3, 'Almacén central', 'Almacen'),
  (4, 'Obra terminada Sur', 'Cerrado');

INSERT INTO subasuntos (id_subasunto, subasunto, nombre_subasunto, id_asunto) VALUES
  (1, '01', 'Material eléctrico', 2), (2, '02', 'Documentación de obra', 2);

INSERT INTO albaranes (cod_albaran, fh_creacion, id_ubicacion_orig, id_ubicacion_dest) VALUES
  ('ALB-0001', NOW() - INTERVAL 2 DAY, 2, 3);

INSERT INTO inventario (num_inv, nombre_old) VALUES ('INV-0001', 'Taladro percutor'), ('INV-0002', 'Generador 5 kVA');

INSERT INTO prts_horarios (horario) VALUES ('08:00 - 14:00'), ('15:00 - 18:00');

-- 'Nacex' is the spelling the tracking link compares; SQL lookups ignore case.
INSERT INTO agencias_de_transporte (id_agencia, agencia, telefono, email_agencia) VALUES
  (1, 'MRW', '900300400', 'mrw@agencias.example'),
  (2, 'SEUR', '902101010', 'seur@agencias.example'),
  (3, 'TNT', '902111213', 'tnt@agencias.example'),
  (4, 'Nacex', '900100000', 'nacex@agencias.example');

INSERT INTO prts_direcciones_envio (id_direccionDelegacion, nombre_direccion, id_delegacion, calle, numero, escalera, puerta, localidad, cod_postal, provincia, pais, tipo) VALUES
  (1, 'Delegación Madrid', 1, 'Calle de Alcalá', '100', '', '', 'Madrid', '28009', 'Madrid', 'España', 'Solvirel'),
  (2, 'Delegación Coruña', 2, 'Rúa Real', '20', '', '', 'A Coruña', '15003', 'A Coruña', 'España', 'Solvirel'),
  (3, 'Almacén Sevilla', 4, 'Avenida de la Palmera', '50', '', '', 'Sevilla', '41012', 'Sevilla', 'España', 'Solvirel'),
  (4, 'Suministros Baleares', 1, 'Carrer del Port', '7', '', '', 'Palma', '07012', 'Illes Balears', 'España', 'Proveedor'),
  (5, 'Hospital Las Palmas', 1, 'Calle Mayor de Triana', '30', '', '', 'Las Palmas de Gran Canaria', '35002', 'Las Palmas', 'España', 'Cliente');

INSERT INTO prts_contactos_externos (id_contacto_externo, nombre_completo, telefono, email, id_direccionDelegacion) VALUES
  (1000001, 'Carlos Proveedor Ramos', '971000001', 'carlos@proveedor.example', 4),
  (1000002, 'Elena Cliente Suárez', '928000002', 'elena@cliente.example', 5);

-- Courses for SubirArchivos (the folder name carries "[id_curso]" and "(date)").
INSERT INTO clientes (id_cliente, cliente, siglas) VALUES (1, 'Hospital Norte', 'HN');
INSERT INTO periodos_validez (id_periodo_validez, int_dias) VALUES (1, 365), (2, 1095);
INSERT INTO cursos (id_curso, id_delegacion, id_cliente, curso, id_tipo_curso, siglas, id_periodo_validez) VALUES
  (1, NULL, NULL, 'Prevención de riesgos laborales', 1, 'PRL', 1),
  (2, 1, 1, 'Acceso a obra Hospital Norte', 2, 'AHN', 2),
  (3, NULL, NULL, 'Carretilla elevadora', 1, 'CAR', NULL);

-- Carrier zones for every origin/destination pair of the sample provinces.
-- Islands (07, 35, 38) are the far zone; SEUR's zone depends on the destination only.
INSERT INTO prts_zonas_envio (origen, provincia, cod_provincia, tipo_mrw, tipo_seur, tipo_nacex, tipo_tnt)
SELECT o.cod_prov, d.provincia, d.cod_prov,
  CASE WHEN d.cod_prov IN ('07', '35', '38') THEN 'INSULAR' WHEN o.cod_prov = d.cod_prov THEN 'PROVINCIAL' ELSE 'PENINSULAR' END,
  CASE WHEN d.cod_prov IN ('07', '35', '38') THEN 'MODULO LARGO' WHEN d.cod_prov = '28' THEN 'MODULO CORTO' ELSE 'MODULO MEDIO' END,
  CASE WHEN d.cod_prov IN ('07', '35', '38') OR o.cod_prov IN ('07', '35', '38') THEN 'ZONA 3' WHEN o.cod_prov = d.cod_prov THEN 'ZONA 1' ELSE 'ZONA 2' END,
  CASE WHEN d.cod_prov IN ('07', '35', '38') OR o.cod_prov IN ('07', '35', '38') THEN 'ZONA 3' WHEN o.cod_prov = d.cod_prov THEN 'ZONA 1' ELSE 'ZONA 2' END
FROM provincias AS o CROSS JOIN provincias AS d;

-- Price list (tarifa 'SOLVIREL'), generated from simple formulas. Where a base and an
-- additional row can match the same lookup, the additional row is inserted first, because the
-- code keeps the last row read.
CREATE TEMPORARY TABLE n (i INT NOT NULL PRIMARY KEY);
INSERT INTO n (i) WITH RECURSIVE s (i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM s WHERE i < 300) SELECT i FROM s;
CREATE TEMPORARY TABLE srv (agencia VARCHAR(20), servicio VARCHAR(50), base DECIMAL(10,2));
INSERT INTO srv VALUES
  ('MRW', '08:30', 14), ('MRW', '10:00', 11), ('MRW', '12:00', 9), ('MRW', '14:00', 8), ('MRW', '19:00', 6),
  ('SEUR', '08:30', 13), ('SEUR', '10:00', 10), ('SEUR', '13:30', 8), ('SEUR', '19:00', 5.5),
  ('NACEX', '10:00', 12), ('NACEX', '12:00', 9.5), ('NACEX', '19:00', 6.5),
  ('TNT', '10:00', 12.5), ('TNT', '12:00', 10), ('TNT', '19:00', 7);
CREATE TEMPORARY TABLE zon (agencia VARCHAR(20), zona VARCHAR(50), extra DECIMAL(10,2));
INSERT INTO zon VALUES
  ('SEUR', 'MODULO CORTO', 0), ('SEUR', 'MODULO MEDIO', 2), ('SEUR', 'MODULO LARGO', 6),
  ('NACEX', 'ZONA 1', 0), ('NACEX', 'ZONA 2', 2), ('NACEX', 'ZONA 3', 7),
  ('TNT', 'ZONA 1', 0), ('TNT', 'ZONA 2', 2.5), ('TNT', 'ZONA 3', 8);

-- MRW: weight 5-40 kg in 5 kg steps, size bracket 100-300, plus the 5 kg additional rate.
INSERT INTO prts_preciario (agencia, tarifa, servicio, peso, adicional, precio)
SELECT 'MRW', 'SOLVIREL', s.servicio, 5, 'adicional', 1 + s.base / 10 FROM srv AS s WHERE s.agencia = 'MRW';
INSERT INTO prts_preciario (agencia, tarifa, servicio, peso, dimensiones, precio)
SELECT 'MRW', 'SOLVIREL', s.servicio, p.i, d.i, s.base + p.i * 0.25 + (d.i - 100) / 50 * 1.5
FROM srv AS s JOIN n AS p ON p.i % 5 = 0 AND p.i <= 40 JOIN n AS d ON d.i % 50 = 0 AND d.i BETWEEN 100 AND 300
WHERE s.agencia = 'MRW';

-- SEUR: every kg up to 100 (19:00 up to 290) per zone, plus the per-kg additional rate.
INSERT INTO prts_preciario (agencia, tarifa, servicio, peso, zona, adicional, precio)
SELECT 'SEUR', 'SOLVIREL', s.servicio, 1, z.zona, 'adicional', 0.4 + z.extra / 10 FROM srv AS s JOIN zon AS z ON z.agencia = 'SEUR' WHERE s.agencia = 'SEUR';
INSERT INTO prts_preciario (agencia, tarifa, servicio, peso, zona, precio)
SELECT 'SEUR', 'SOLVIREL', s.servicio, p.i, z.zona, s.base + z.extra + p.i * 0.3
FROM srv AS s JOIN zon AS z ON z.agencia = 'SEUR' JOIN n AS p ON p.i <= IF(s.servicio = '19:00', 290, 100)
WHERE s.agencia = 'SEUR';

-- NACEX: 5-40 kg in 5 kg steps per zone, the 5 kg additional rate and the oversize charge.
INSERT INTO prts_preciario (agencia, tarifa, servicio, peso, zona, adicional, precio)
SELECT 'NACEX', 'SOLVIREL', s.servicio, 5, z.zona, 'adicional', 1.2 + z.extra / 5 FROM srv AS s JOIN zon AS z ON z.agencia = 'NACEX' WHERE s.agencia = 'NACEX';
INSERT INTO prts_preciario (agencia, tarifa, servicio, zona, adicional, precio)
SELECT 'NACEX', 'SOLVIREL', s.servicio, z.zona, 'EXCESO', 4 + z.extra FROM srv AS s JOIN zon AS z ON z.agencia = 'NACEX' WHERE s.agencia = 'NACEX';
INSERT INTO prts_preciario (agencia, tarifa, servicio, peso, zona, precio)
SELECT 'NACEX', 'SOLVIREL', s.servicio, p.i, z.zona, s.base + z.extra + p.i * 0.28
FROM srv AS s JOIN zon AS z ON z.agencia = 'NACEX' JOIN n AS p ON p.i % 5 = 0 AND p.i <= 40
WHERE s.agencia = 'NACEX';

-- TNT: 1-10 kg, then 5 kg steps to 50, plus the 10 kg additional rate; "19:00 E_Concert" is
-- the DOMESTIC EXPRESS 19:00 row: 5 kg steps to 50, 10 kg steps to 200, 50 kg additional rate.
INSERT INTO prts_preciario (agencia, tarifa, servicio, denominacion, peso, zona, adicional, precio)
SELECT 'TNT', 'SOLVIREL', s.servicio, 'EXPRESS', 10, z.zona, 'ADICIONAL', ROUND(2 + z.extra / 4, 2) FROM srv AS s JOIN zon AS z ON z.agencia = 'TNT' WHERE s.agencia = 'TNT';
INSERT INTO prts_preciario (agencia, tarifa, servicio, denominacion, peso, zona, precio)
SELECT 'TNT', 'SOLVIREL', s.servicio, 'EXPRESS', p.i, z.zona, s.base + z.extra + p.i * 0.32
FROM srv AS s JOIN zon AS z ON z.agencia = 'TNT' JOIN n AS p ON p.i <= 10 OR (p.i % 5 = 0 AND p.i <= 50)
WHERE s.agencia = 'TNT';
INSERT INTO prts_preciario (agencia, tarifa, servicio, denominacion, peso, zona, adicional, precio)
SELECT 'TNT', 'SOLVIREL', '19:00', 'DOMESTIC EXPRESS', 50, z.zona, 'ADICIONAL', 9 + z.extra FROM zon AS z WHERE z.agencia = 'TNT';
INSERT INTO prts_preciario (agencia, tarifa, servicio, denominacion, peso, zona, precio)
SELECT 'TNT', 'SOLVIREL', '19:00', 'DOMESTIC EXPRESS', p.i, z.zona, 15 + z.extra + p.i * 0.22
FROM zon AS z JOIN n AS p ON (p.i % 5 = 0 AND p.i <= 50) OR (p.i % 10 = 0 AND p.i <= 200)
WHERE z.agencia = 'TNT';

DROP TEMPORARY TABLE n, srv, zon;

-- One requested shipment (no. 1) of the requester, Madrid -> Coruña, so that the lists and the
-- manager's board have something to show and the manager can take it over.
INSERT INTO prts_cabecera_portes (id_propio, revision_porte, id_asunto, solicitante, fecha, palabra_clave, clasificacion_envio, observaciones) VALUES
  (1, 0, 2, 1001, NOW() - INTERVAL 1 DAY, 'Herramientas de obra', 'Herramientas (Interno)', 'Recoger en el muelle 2');
INSERT INTO prts_ruta (id_ruta, id_porte_cabecera, Creado_por, Fecha_creacion, Origen, Destino, Fecha_salida, Fecha_entrada, Camion, Observaciones) VALUES
  (1, 1, 1001, CURDATE() - INTERVAL 1 DAY, 1, 2, CURDATE() + INTERVAL 1 DAY, CURDATE() + INTERVAL 3 DAY, '', 'Recoger en el muelle 2');
INSERT INTO prts_datos_porte (id_porte_cabecera, revision_porte, id_ruta, transporte, entrega_agencia, entrega_servicio, codigo_agencia, prioridad_entrega, otros_destinatarios, numero_seguimiento) VALUES
  (1, 0, 1, 'Agencia', 'SEUR', '19:00', 2, '19:00', '', '');
INSERT INTO prts_elementos_ruta (id_ruta, odp, id_direccionDelegacion, Persona_contacto, Fecha_llegada, Horario, de_o, a_o, de_d, a_d) VALUES
  (1, 'Origen', 1, 1001, CURDATE() + INTERVAL 1 DAY, 'de 08:00 a 14:00 y de 15:00 a 18:00', '08:00', '14:00', '15:00', '18:00'),
  (1, 'Destino', 2, 1004, CURDATE() + INTERVAL 3 DAY, 'de 08:00 a 14:00 y de  a ', '08:00', '14:00', NULL, NULL);
INSERT INTO prts_bultos (id_porte_cabecera, revision_porte, id_ruta, origen, destino, largo, alto, ancho, peso, dimensiones, volumen, tipo_bulto, apilable, fragil, documentacion, medios_carga, medios_descarga, aereo_maritimo, paletizado, tipo_contenedor, orden_bulto, clasificacion, PersonaDestino, empleado_crear, fecha_crear) VALUES
  (1, 0, 1, 1, 2, 600, 400, 400, 12, 1400, 0.096, 'Paquete', 'Sí', 'No', 'No', 'Sin especificar', 'Sin especificar', 'No aplica', 'Correcto', 'No aplica', 1, 'Herramientas (Interno)', 'Pedro López Castro', 1001, NOW() - INTERVAL 1 DAY);
INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, fecha_fin, revision, cod_empleado) VALUES
  (1, 1, NOW() - INTERVAL 1 DAY, NOW() - INTERVAL 1 DAY + INTERVAL 5 MINUTE, 0, 1001),
  (1, 2, NOW() - INTERVAL 1 DAY + INTERVAL 5 MINUTE, NULL, 0, 1001);
