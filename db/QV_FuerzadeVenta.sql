-- QV_FuerzadeVenta: the tables and stored procedures that the site reads. Dates are kept as
-- DATE and compared with the yyyy-mm-dd text that the pages pass. The query in
-- Disponibilidad.GetData names these tables under the catalog Desarrollo_FuerzadeVenta: one
-- database serves both names.
CREATE TABLE dbo.Fv_BlqCupos_Aerolineas (
    id_la INT IDENTITY(1,1) PRIMARY KEY,
    str_codigo NVARCHAR(10),
    str_descripcion NVARCHAR(100)
);
GO
-- str_ruta reads "Origen/Destino HH:MM ARQ a HH:MM ARQ", the format that Ftu.RutasSeleccionadas parses.
CREATE TABLE dbo.Fv_BlqCupos_Rutas (
    id_ruta INT IDENTITY(1,1) PRIMARY KEY,
    id_la INT,
    str_origen NVARCHAR(50),
    str_destino NVARCHAR(50),
    str_hora_salida NVARCHAR(10),
    str_hora_llegada NVARCHAR(10),
    str_ruta NVARCHAR(100),
    dc_tarifa DECIMAL(18,2),
    bit_activo BIT
);
GO
CREATE TABLE dbo.Fv_BloqCupos_Monedas (
    ID_Moneda INT IDENTITY(1,1) PRIMARY KEY,
    País NVARCHAR(50),
    Moneda NVARCHAR(50),
    Codigo NVARCHAR(10)
);
GO
CREATE TABLE dbo.Fv_TipoPax (
    id_TipoPax INT IDENTITY(1,1) PRIMARY KEY,
    Codigo NVARCHAR(10),
    Descripcion NVARCHAR(50),
    Bit_Sabre BIT,
    Bit_Kiu BIT
);
GO
CREATE TABLE dbo.Fv_Usuarios (
    id_usuario INT IDENTITY(1,1) PRIMARY KEY,
    str_nombre NVARCHAR(50),
    Nombres NVARCHAR(50),
    Apellidos NVARCHAR(50),
    Dni INT,
    str_clave NVARCHAR(50),
    int_rol INT,
    bit_status BIT,
    str_correo NVARCHAR(100),
    Email NVARCHAR(100),
    Denominacion NVARCHAR(50),
    nomina BIT
);
GO
CREATE TABLE dbo.Fv_BloqCupos_Estatus (
    id_statusxbloqueo INT IDENTITY(1,1) PRIMARY KEY,
    Nombre NVARCHAR(50)
);
GO
-- A seat block: seats held on one flight (dt_fecReserva) of a route, registered on
-- dt_fecRegistro. int_moneda: 1 Bs.F, 2 USD.
CREATE TABLE dbo.Fv_BloqCupos_CuposxLocalizador (
    id INT IDENTITY(1,1) PRIMARY KEY,
    str_localizador NVARCHAR(20),
    int_la INT,
    str_vuelo NVARCHAR(20),
    id_ruta INT,
    int_cupos INT,
    int_cuposRest INT,
    int_moneda INT,
    dt_fecReserva DATE,
    dt_fecRegistro DATE,
    id_statusxbloqueo INT
);
GO
-- A reserved seat: one passenger on a seat block.
CREATE TABLE dbo.Fv_BloqCupos_Reservas (
    id INT IDENTITY(1,1) PRIMARY KEY,
    id_cupo INT,
    str_apellido NVARCHAR(50),
    str_nombre NVARCHAR(50),
    str_telefono NVARCHAR(20),
    str_cedula NVARCHAR(20),
    str_pasaporte NVARCHAR(20),
    str_correo NVARCHAR(100),
    id_TipoPax INT,
    str_codfact_clnt NVARCHAR(20),
    dt_fecRegistro DATE
);
GO
CREATE TABLE dbo.Fv_BloqFtu (
    id_ftu INT IDENTITY(1,1) PRIMARY KEY,
    DESCRIPCION NVARCHAR(200),
    VIG_DESDE DATETIME,
    VIG_HASTA DATETIME,
    ID_QVCOMP INT,
    OBSERVACIONES NVARCHAR(500),
    USER_REG NVARCHAR(50),
    ACTIVO BIT,
    TARIFA NVARCHAR(20),
    IVA_FACT NVARCHAR(20),
    TAX_COM NVARCHAR(20),
    SUB_TAF NVARCHAR(20),
    SEV_FEE NVARCHAR(20),
    IVA_SEVFEE NVARCHAR(20),
    TOTAL_SEVFEE NVARCHAR(20),
    TOTAL_FACT NVARCHAR(20),
    COM_FLAS NVARCHAR(20),
    COM_QV NVARCHAR(20),
    COM_PROD NVARCHAR(20),
    COM_TOTAL NVARCHAR(20),
    PROV_NETO NVARCHAR(20),
    PROV_COM NVARCHAR(20),
    PROV_IVACOM NVARCHAR(20),
    PROV_BRUTO NVARCHAR(20),
    PROV_TOTAL NVARCHAR(20),
    SV_TFANETAPROV NVARCHAR(20),
    SV_IVANETOPROV NVARCHAR(20),
    SV_TAXNETOPROV NVARCHAR(20),
    SV_TAFCOM NVARCHAR(20),
    SV_IVACOM NVARCHAR(20),
    SV_TAXCOM NVARCHAR(20),
    SV_SERVTOTALPROV NVARCHAR(20),
    SV_TOTALCOM NVARCHAR(20),
    SV_TOTALPROV NVARCHAR(20),
    SV_TOTALPROVCOM NVARCHAR(20),
    RUTAS NVARCHAR(200)
);
GO
CREATE PROCEDURE dbo.sp_ListAerolineas
AS
SELECT id_la AS ID_Aerolinea, str_codigo AS Codigo, str_descripcion AS Descripcion
FROM dbo.Fv_BlqCupos_Aerolineas
ORDER BY id_la;
GO
CREATE PROCEDURE dbo.sp_ListRutas
AS
SELECT CR.id_ruta, LA.str_descripcion AS LineaAerea, CR.str_origen AS Origen, CR.str_destino AS Destino,
       CR.str_hora_salida AS HoraSalida, CR.str_hora_llegada AS HoraLlegada, CR.str_ruta AS Ruta
FROM dbo.Fv_BlqCupos_Rutas AS CR
INNER JOIN dbo.Fv_BlqCupos_Aerolineas AS LA ON CR.id_la = LA.id_la
ORDER BY CR.id_ruta;
GO
CREATE PROCEDURE dbo.sp_Bloq_ListMonedas
AS
SELECT ID_Moneda, País, Moneda, Codigo
FROM dbo.Fv_BloqCupos_Monedas
ORDER BY ID_Moneda;
GO
CREATE PROCEDURE dbo.sp_ListTipoPax
AS
SELECT id_TipoPax, Codigo, Descripcion, Bit_Sabre, Bit_Kiu
FROM dbo.Fv_TipoPax
ORDER BY id_TipoPax;
GO
CREATE PROCEDURE dbo.sp_ListUsers
AS
SELECT str_nombre, Nombres, Apellidos, Dni, str_clave, int_rol, bit_status, str_correo, Email, Denominacion, nomina
FROM dbo.Fv_Usuarios
ORDER BY id_usuario;
GO
CREATE PROCEDURE dbo.sp_Bloq_ListEstatus
AS
SELECT id_statusxbloqueo, Nombre
FROM dbo.Fv_BloqCupos_Estatus
ORDER BY id_statusxbloqueo;
GO
-- The reserved seats; @INTSTATUS 0 and NULL dates or id take no filter.
CREATE PROCEDURE dbo.sp_Bloq_CuposReservados
    @INTSTATUS INT = 0,
    @DTFLYDESDE NVARCHAR(10) = NULL,
    @DTFLYHASTA NVARCHAR(10) = NULL,
    @DTREGDESDE NVARCHAR(10) = NULL,
    @DTREGHASTA NVARCHAR(10) = NULL,
    @IDCUPO INT = NULL
AS
SELECT R.id, CL.str_localizador AS Localizador, R.str_apellido AS Apellido, R.str_nombre AS Nombre,
       R.str_telefono AS Telefono, R.str_cedula AS Cedula, R.str_pasaporte AS Pasaporte, R.str_correo AS Correo,
       CL.str_vuelo AS Vuelo, CR.str_ruta AS Ruta, CL.dt_fecReserva AS FechaVuelo, R.dt_fecRegistro AS FechaRegistro,
       ES.Nombre AS Estatus, R.str_codfact_clnt AS CodFactCliente
FROM dbo.Fv_BloqCupos_Reservas AS R
INNER JOIN dbo.Fv_BloqCupos_CuposxLocalizador AS CL ON R.id_cupo = CL.id
INNER JOIN dbo.Fv_BlqCupos_Rutas AS CR ON CL.id_ruta = CR.id_ruta
INNER JOIN dbo.Fv_BloqCupos_Estatus AS ES ON CL.id_statusxbloqueo = ES.id_statusxbloqueo
WHERE (@INTSTATUS = 0 OR CL.id_statusxbloqueo = @INTSTATUS)
  AND (@DTFLYDESDE IS NULL OR CL.dt_fecReserva >= @DTFLYDESDE)
  AND (@DTFLYHASTA IS NULL OR CL.dt_fecReserva <= @DTFLYHASTA)
  AND (@DTREGDESDE IS NULL OR R.dt_fecRegistro >= @DTREGDESDE)
  AND (@DTREGHASTA IS NULL OR R.dt_fecRegistro <= @DTREGHASTA)
  AND (@IDCUPO IS NULL OR R.id = @IDCUPO)
ORDER BY R.id;
GO
-- The seat blocks; @INTSTATUS 0 and NULL dates take no filter.
CREATE PROCEDURE dbo.sp_Bloq_RptBloqueos
    @INTSTATUS INT = 0,
    @DTFLYDESDE NVARCHAR(10) = NULL,
    @DTFLYHASTA NVARCHAR(10) = NULL,
    @DTREGDESDE NVARCHAR(10) = NULL,
    @DTREGHASTA NVARCHAR(10) = NULL
AS
SELECT CL.id, CL.str_localizador AS Localizador, LA.str_descripcion AS Aerolinea, CL.str_vuelo AS Vuelo,
       CR.str_ruta AS Ruta, CL.int_cupos AS Cupos, CL.int_cuposRest AS CuposRestantes,
       CL.dt_fecReserva AS FechaVuelo, CL.dt_fecRegistro AS FechaRegistro, ES.Nombre AS Estatus
FROM dbo.Fv_BloqCupos_CuposxLocalizador AS CL
INNER JOIN dbo.Fv_BlqCupos_Aerolineas AS LA ON CL.int_la = LA.id_la
INNER JOIN dbo.Fv_BlqCupos_Rutas AS CR ON CL.id_ruta = CR.id_ruta
INNER JOIN dbo.Fv_BloqCupos_Estatus AS ES ON CL.id_statusxbloqueo = ES.id_statusxbloqueo
WHERE (@INTSTATUS = 0 OR CL.id_statusxbloqueo = @INTSTATUS)
  AND (@DTFLYDESDE IS NULL OR CL.dt_fecReserva >= @DTFLYDESDE)
  AND (@DTFLYHASTA IS NULL OR CL.dt_fecReserva <= @DTFLYHASTA)
  AND (@DTREGDESDE IS NULL OR CL.dt_fecRegistro >= @DTREGDESDE)
  AND (@DTREGHASTA IS NULL OR CL.dt_fecRegistro <= @DTREGHASTA)
ORDER BY CL.id;
GO
-- Saves one FTU (a quote) and returns its new id in @intResult.
CREATE PROCEDURE dbo.sp_BloqRegistroFtu
    @DESCRIPCION NVARCHAR(200) = NULL,
    @VIG_DESDE DATETIME = NULL,
    @VIG_HASTA DATETIME = NULL,
    @ID_QVCOMP INT = NULL,
    @OBSERVACIONES NVARCHAR(500) = NULL,
    @USER_REG NVARCHAR(50) = NULL,
    @ACTIVO BIT = NULL,
    @TARIFA NVARCHAR(20) = NULL,
    @IVA_FACT NVARCHAR(20) = NULL,
    @TAX_COM NVARCHAR(20) = NULL,
    @SUB_TAF NVARCHAR(20) = NULL,
    @SEV_FEE NVARCHAR(20) = NULL,
    @IVA_SEVFEE NVARCHAR(20) = NULL,
    @TOTAL_SEVFEE NVARCHAR(20) = NULL,
    @TOTAL_FACT NVARCHAR(20) = NULL,
    @COM_FLAS NVARCHAR(20) = NULL,
    @COM_QV NVARCHAR(20) = NULL,
    @COM_PROD NVARCHAR(20) = NULL,
    @COM_TOTAL NVARCHAR(20) = NULL,
    @PROV_NETO NVARCHAR(20) = NULL,
    @PROV_COM NVARCHAR(20) = NULL,
    @PROV_IVACOM NVARCHAR(20) = NULL,
    @PROV_BRUTO NVARCHAR(20) = NULL,
    @PROV_TOTAL NVARCHAR(20) = NULL,
    @SV_TFANETAPROV NVARCHAR(20) = NULL,
    @SV_IVANETOPROV NVARCHAR(20) = NULL,
    @SV_TAXNETOPROV NVARCHAR(20) = NULL,
    @SV_TAFCOM NVARCHAR(20) = NULL,
    @SV_IVACOM NVARCHAR(20) = NULL,
    @SV_TAXCOM NVARCHAR(20) = NULL,
    @SV_SERVTOTALPROV NVARCHAR(20) = NULL,
    @SV_TOTALCOM NVARCHAR(20) = NULL,
    @SV_TOTALPROV NVARCHAR(20) = NULL,
    @SV_TOTALPROVCOM NVARCHAR(20) = NULL,
    @RUTAS NVARCHAR(200) = NULL,
    @intResult INT = NULL OUTPUT
AS
INSERT INTO dbo.Fv_BloqFtu (DESCRIPCION, VIG_DESDE, VIG_HASTA, ID_QVCOMP, OBSERVACIONES, USER_REG, ACTIVO, TARIFA, IVA_FACT, TAX_COM, SUB_TAF, SEV_FEE, IVA_SEVFEE, TOTAL_SEVFEE, TOTAL_FACT, COM_FLAS, COM_QV, COM_PROD, COM_TOTAL, PROV_NETO, PROV_COM, PROV_IVACOM, PROV_BRUTO, PROV_TOTAL, SV_TFANETAPROV, SV_IVANETOPROV, SV_TAXNETOPROV, SV_TAFCOM, SV_IVACOM, SV_TAXCOM, SV_SERVTOTALPROV, SV_TOTALCOM, SV_TOTALPROV, SV_TOTALPROVCOM, RUTAS)
VALUES (@DESCRIPCION, @VIG_DESDE, @VIG_HASTA, @ID_QVCOMP, @OBSERVACIONES, @USER_REG, @ACTIVO, @TARIFA, @IVA_FACT, @TAX_COM, @SUB_TAF, @SEV_FEE, @IVA_SEVFEE, @TOTAL_SEVFEE, @TOTAL_FACT, @COM_FLAS, @COM_QV, @COM_PROD, @COM_TOTAL, @PROV_NETO, @PROV_COM, @PROV_IVACOM, @PROV_BRUTO, @PROV_TOTAL, @SV_TFANETAPROV, @SV_IVANETOPROV, @SV_TAXNETOPROV, @SV_TAFCOM, @SV_IVACOM, @SV_TAXCOM, @SV_SERVTOTALPROV, @SV_TOTALCOM, @SV_TOTALPROV, @SV_TOTALPROVCOM, @RUTAS);
SET @intResult = SCOPE_IDENTITY();
GO
