-- The object database of database mode ([Directories] DbSource; the program works on its copy
-- "RALVORIA Server.mdb" beside it), an SQLite file read through the OleDb stand-in.
-- The object table is the one [Directories] DbTabel names: its first column is the key, the
-- others are those the [Opmaak] settings name. The planning tables are the ones the default
-- planning query reads (SetQueryNorratecPlanning); Q_Orders is the order table of [Order].
CREATE TABLE T_liften (lift_id INTEGER PRIMARY KEY, type TEXT, "lift-id_aanvulling" TEXT, liftnummer TEXT,
  vast_adres TEXT, vast_pc TEXT, vast_plaats TEXT, stopplaatsen INTEGER, draaglast TEXT);
CREATE TABLE T_VelroVan_Flag (VelroVan_Flag TEXT NOT NULL DEFAULT '0');
INSERT INTO T_VelroVan_Flag (VelroVan_Flag) VALUES ('0');
CREATE TABLE T_Inspecteur (insp_id INTEGER PRIMARY KEY, inspecteur TEXT);
CREATE TABLE T_Soort_keuring (id INTEGER PRIMARY KEY, soort_keuring TEXT);
CREATE TABLE T_orders (order_id INTEGER PRIMARY KEY, aanvang_datum DATETIME, aanvang_tijd TEXT, eind_tijd TEXT,
  alternatief_adres TEXT, opdrachtgever TEXT);
CREATE TABLE T_lift_per_order (lift INTEGER, "order" INTEGER, insp INTEGER, soort_keuring INTEGER, chefmonteur TEXT,
  aanvang_inspetie TEXT, einde_inspectie TEXT, netwerknummer TEXT, project_naam TEXT, proeflast TEXT,
  proeflast_tijd TEXT, opmerking TEXT, annulering BOOLEAN NOT NULL DEFAULT 0);
CREATE VIEW Q_Orders AS SELECT "order" AS order_id, lift AS lift_id FROM T_lift_per_order;
