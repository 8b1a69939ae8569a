INSERT INTO Fv_Usuarios (str_nombre, Nombres, Apellidos, Dni, str_clave, int_rol, bit_status, str_correo, Email, Denominacion, nomina)
VALUES ('mperez', 'María', 'Pérez', 12345678, 'x1', 2, 1, 'mperez@qv.example', 'maria@correo.example', 'Vendedora', 1),
       ('jgomez', 'José', 'Gómez', 87654321, 'x2', 1, 0, 'jgomez@qv.example', 'jose@correo.example', 'Supervisor', 0);
