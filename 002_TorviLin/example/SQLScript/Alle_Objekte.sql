-- All objects of the example database: points, lines and polygons
SELECT ID, BEZEICHNUNG, GRUPPE, GEO_TYPE, GMAP_PIN_TYPE, GMAP_POL_COLOR, TOOLTIP, GEO.STAsBinary() AS GEO_BINARY
FROM T_OBJEKT
ORDER BY ID
