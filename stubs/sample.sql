-- Filas de ejemplo para el arranque; URL_API apunta al stand-in de la API FE en esta maquina.
USE integradornew;
DELETE FROM VENTASPENDIENTES;
INSERT INTO VENTASPENDIENTES (CODIGO, TIPOMOVIMIENTO) VALUES
    ('001-001-0000001', 'Factura'),
    ('001-001-0000002', 'Factura'),
    ('001-001-0000003', 'Factura'),
    ('001-001-0000010', 'NotaCredito'),
    ('001-001-0000020', 'NotaRemision'),
    ('001-001-0000030', 'NotaDebito');
DELETE FROM VENTASCONFIG;
INSERT INTO VENTASCONFIG (URL_API) VALUES ('http://127.0.0.1:8085/');
