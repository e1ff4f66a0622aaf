-- All objects of the example database: points, lines and polygons, with their position as WKT too (GEO, read by Bearbeiten)
SELECT ID, BEZEICHNUNG, GRUPPE, GEO_TYPE, GMAP_PIN_TYPE, GMAP_POL_COLOR, TOOLTIP, GEO.STAsText() AS GEO, GEO.STAsBinary() AS GEO_BINARY
FROM T_OBJEKT
ORDER BY ID
