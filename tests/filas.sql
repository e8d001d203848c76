INSERT INTO dbo.Ficha_Hoteles VALUES ('T-100', 'Cliente Prueba', 'Hotel Prueba', '2027-03-01', '2027-03-04'), ('T-200', 'Solo Ficha', 'Hotel Dos', '2027-04-01', '2027-04-02');
INSERT INTO dbo.Acompanantes_Hoteles VALUES ('T-100', 'Eva', 'Ruiz');
INSERT INTO dbo.Facturacion_Hoteles VALUES ('T-100', 'F-1', 'OP-1'), ('T-200', 'F-2', 'OP-2');
