INSERT INTO Fv_BlqCupos_Aerolineas (str_codigo, str_descripcion) VALUES ('QL', 'Laser'), ('V0', 'Conviasa');
INSERT INTO Fv_BlqCupos_Rutas (id_la, str_origen, str_destino, str_hora_salida, str_hora_llegada, str_ruta, dc_tarifa, bit_activo)
VALUES (1, 'Maracaibo', 'Caracas', '09:35', '10:40', 'Maracaibo/Caracas 09:35 ARQ a 10:40 ARQ', 120, 1),
       (2, 'Caracas', 'Porlamar', '13:10', '14:00', 'Caracas/Porlamar 13:10 ARQ a 14:00 ARQ', 95, 0);
INSERT INTO Fv_BloqCupos_Monedas (País, Moneda, Codigo) VALUES ('Venezuela', 'Bolívar', 'VES'), ('Estados Unidos', 'Dólar', 'USD');
INSERT INTO Fv_TipoPax (Codigo, Descripcion, Bit_Sabre, Bit_Kiu) VALUES ('ADT', 'Adulto', 1, 1), ('CHD', 'Niño', 1, 0), ('INF', 'Infante', NULL, 0);
INSERT INTO Fv_BloqCupos_Estatus (Nombre) VALUES ('Activo'), ('Vendido'), ('Bloqueado'), ('Anulado');
DELETE FROM Fv_BloqCupos_Estatus WHERE Nombre = 'Bloqueado';
INSERT INTO Fv_BloqCupos_CuposxLocalizador (str_localizador, int_la, str_vuelo, id_ruta, int_cupos, int_cuposRest, int_moneda, dt_fecReserva, dt_fecRegistro, id_statusxbloqueo)
VALUES ('LOCA01', 1, 'QL1001', 1, 20, 12, 1, '2018-05-30', '2018-05-01', 1),
       ('LOCB02', 1, 'QL1003', 1, 10, 7, 2, '2018-05-30', '2018-05-10', 2),
       ('LOCC03', 1, 'QL1005', 1, 15, 15, 1, '2018-06-02', '2018-05-20', 4),
       ('LOCD04', 2, 'V02201', 2, 30, 30, 2, '2018-05-30', '2018-05-05', 1);
INSERT INTO Fv_BloqCupos_Reservas (id_cupo, str_apellido, str_nombre, str_telefono, str_cedula, str_pasaporte, str_correo, id_TipoPax, str_codfact_clnt, dt_fecRegistro)
VALUES (1, 'Pérez', 'Ana', '0414-1111111', 'V-11111111', 'P111', 'ana@correo.example', 1, 'CF-001', '2018-05-02'),
       (2, 'Gómez', 'Luis', '0414-2222222', 'V-22222222', 'P222', 'luis@correo.example', 1, 'CF-002', '2018-05-11'),
       (3, 'Díaz', 'Eva', '0414-3333333', 'V-33333333', 'P333', 'eva@correo.example', 2, 'CF-003', '2018-05-21');
