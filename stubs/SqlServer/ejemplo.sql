INSERT INTO dbo.Ficha_Hoteles VALUES ('1001', 'Viajes Sol', 'Hotel Mar Azul', '2026-12-20', '2026-12-24'),
  ('1002', 'Turismo Norte', 'Gran Hotel Centro', '2027-01-05', '2027-01-08'), ('1003', 'Agencia Luna', 'Hostal Plaza', '2027-02-01', '2027-02-03');
INSERT INTO dbo.Acompanantes_Hoteles VALUES ('1001', 'Ana', 'Pérez'), ('1002', 'Luis', 'Gómez');
INSERT INTO dbo.Facturacion_Hoteles VALUES ('1001', 'F-5001', 'OP-7001');
