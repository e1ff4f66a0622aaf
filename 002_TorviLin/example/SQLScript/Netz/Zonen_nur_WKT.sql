-- Lines and polygons with the geometry as WKT only (GEO, no GEO_BINARY): the program converts GEO through the database
SELECT ID, BEZEICHNUNG, GEO_TYPE, GMAP_PIN_TYPE, GMAP_POL_COLOR, TOOLTIP, GEO.STAsText() AS GEO
FROM T_OBJEKT
WHERE GEO_TYPE IN (N'LINESTRING', N'POLYGON')
