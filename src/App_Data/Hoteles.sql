CREATE TABLE dbo.Ficha_Hoteles (No_expediente NVARCHAR(20), Cliente NVARCHAR(100), Hotel NVARCHAR(100), Fecha_Check_In DATE, Fecha_Check_Out DATE);
CREATE TABLE dbo.Acompanantes_Hoteles (No_expediente NVARCHAR(20), Nombres NVARCHAR(100), Apellido NVARCHAR(100));
CREATE TABLE dbo.Facturacion_Hoteles (No_expediente NVARCHAR(20), No_Factura NVARCHAR(20), No_Orden NVARCHAR(20));
