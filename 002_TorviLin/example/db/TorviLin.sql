-- Example database of TorviLin, in T-SQL, built through the SQL Server stand-in (stubs/SqlClient)
-- into TorviLin.sqlite beside this file (see README). Objects of the map: points, lines, polygons.
CREATE TABLE T_OBJEKT (
    ID int NOT NULL PRIMARY KEY,
    BEZEICHNUNG nvarchar(100) NOT NULL,
    GRUPPE nvarchar(50) NULL,
    GEO_TYPE nvarchar(20) NOT NULL,
    GMAP_PIN_TYPE nvarchar(50) NULL,
    GMAP_POL_COLOR nvarchar(20) NULL,
    TOOLTIP nvarchar(200) NULL,
    GEO geometry NULL
);
INSERT INTO T_OBJEKT (ID, BEZEICHNUNG, GRUPPE, GEO_TYPE, GMAP_PIN_TYPE, GMAP_POL_COLOR, TOOLTIP, GEO) VALUES
 (1, N'Lager Nord', N'Standort', N'POINT', N'Circle_Red', NULL, N'Lager Nord', geometry::STGeomFromText('POINT(14.2858 48.3069)', 4326)),
 (2, N'Lager Süd', N'Standort', N'POINT', N'Circle_Blue', NULL, N'Lager Süd', geometry::STGeomFromText('POINT(14.4666 48.1427)', 4326)),
 (3, N'Werkstatt', N'Standort', N'POINT', N'Circle_Green', NULL, N'Werkstatt', geometry::STGeomFromText('POINT(14.3700 48.2200)', 4326)),
 (4, N'Leitung A', N'Netz', N'LINESTRING', N'Circle_Red_small', NULL, N'Leitung A', geometry::STGeomFromText('LINESTRING(14.2858 48.3069, 14.3700 48.2200, 14.4666 48.1427)', 4326)),
 (5, N'Zone 1', N'Netz', N'POLYGON', NULL, N'LightBlue', N'Zone 1', geometry::STGeomFromText('POLYGON((14.30 48.25, 14.42 48.25, 14.42 48.18, 14.30 48.18, 14.30 48.25))', 4326));
-- Main window: a point still without position (placed with Bearbeiten), the maps of
-- T_GMAP_PROVIDER, the ACL's address with its position (default map position, #ID_ACL#), the
-- procedures the ini names (position save/cancel, custom action) and the log the custom action writes.
INSERT INTO T_OBJEKT (ID, BEZEICHNUNG, GRUPPE, GEO_TYPE, GMAP_PIN_TYPE, GMAP_POL_COLOR, TOOLTIP, GEO) VALUES
 (6, N'Neuer Standort', N'Standort', N'POINT', N'Circle_Blue', NULL, N'Neuer Standort', NULL);
CREATE TABLE T_GMAP_PROVIDER (ID int NOT NULL PRIMARY KEY, TYP nvarchar(20) NULL, KURZ nvarchar(100) NOT NULL, LANG nvarchar(100) NULL,
    SERVER_URL nvarchar(500) NULL, SERVER_LETTER nvarchar(20) NULL, STANDART bit NULL, UNZULASSIG bit NULL, AUSWAHL bit NULL,
    IS_LAYER bit NULL, IS_CUSTOM bit NULL, LDNR int NULL);
INSERT INTO T_GMAP_PROVIDER (ID, TYP, KURZ, LANG, SERVER_URL, SERVER_LETTER, STANDART, UNZULASSIG, AUSWAHL, IS_LAYER, IS_CUSTOM, LDNR) VALUES
 (1, N'MAP', N'OpenStreetMapProvider', N'OpenStreetMap', NULL, NULL, 0, 0, 1, 0, 0, 2),
 (2, N'MAP', N'OpenTopoMapProvider', N'OpenTopoMap', NULL, NULL, 0, 0, 1, 0, 0, 1),
 (3, N'MAP', N'CustomWMSMapProvider1', N'Orthofoto (WMS)', N'https://wms.example/ortho?', NULL, 0, 0, 1, 0, 1, 3),
 (5, N'MAP', N'CustomWMTSMapProvider1', N'Grundkarte (WMTS)', N'https://{s}.wmts.example/{z}/{y}/{x}.png', N'abc', 0, 0, 1, 0, 1, 5),
 (6, N'MAP', N'CustomWMSMapProvider2', N'Gesperrt (WMS)', N'https://wms.example/alt?', NULL, 0, 1, 1, 0, 1, 6),
 (7, N'LAYER', N'CustomWMSLayerProvider1', N'Kataster (WMS)', N'https://wms.example/kataster?', NULL, 1, 0, 1, 1, 1, 7),
 (8, N'LAYER_WMTS', N'CustomWMTSLayerProvider1', N'Beschriftung (WMTS)', N'https://{s}.wmts.example/label/{z}/{y}/{x}.png', N'ab', 0, 0, 1, 1, 1, 8);
IF OBJECT_ID('ACL', 'U') IS NULL
CREATE TABLE ACL (ID INT IDENTITY(1,1) PRIMARY KEY, ACL NVARCHAR(200) NULL, ID_ACL_0 INT NULL, ID_ACL_1 INT NULL, ID_ACL_2 INT NULL, ID_ACL_3 INT NULL, ID_ADR INT NULL);
CREATE TABLE ADR (ID int NOT NULL PRIMARY KEY, NAME nvarchar(100) NULL, ORT nvarchar(100) NULL, ID_GEO_POSITION int NULL);
CREATE TABLE GEO_POSITION (ID int NOT NULL PRIMARY KEY, GEO geometry NULL);
INSERT INTO GEO_POSITION (ID, GEO) VALUES (1, geometry::STGeomFromText('POINT(14.3300 48.2700)', 4326));
INSERT INTO ADR (ID, NAME, ORT, ID_GEO_POSITION) VALUES (1, N'Zentrale', N'Linz', 1), (2, N'Außenstelle', N'Enns', NULL);
INSERT INTO ACL (ID, ACL, ID_ADR) VALUES (1, N'Zentrale', 1), (2, N'Außenstelle', 2);
CREATE TABLE T_AKTION_LOG (ID INT IDENTITY(1,1) PRIMARY KEY, IDS nvarchar(4000) NULL, SQLNAME nvarchar(200) NULL, DATUM datetime NULL);
GO
CREATE PROCEDURE cust_torviLin_Position_UPD @ID int, @LATITUDE decimal(10, 8), @LONGITUDE decimal(10, 8)
AS
UPDATE T_OBJEKT SET GEO = geometry::Point(@LONGITUDE, @LATITUDE, 4326) WHERE ID = @ID
GO
CREATE PROCEDURE cust_torviLin_Position_DEL @ID int
AS
UPDATE T_OBJEKT SET GEO = NULL WHERE ID = @ID
GO
CREATE PROCEDURE spActionFromALNOFEN @IDs nvarchar(4000), @GIZSQLNAME nvarchar(200)
AS
INSERT INTO T_AKTION_LOG (IDS, SQLNAME, DATUM) VALUES (@IDs, @GIZSQLNAME, GETDATE())
GO
