-- The machine database ([Directories] DatabaseMachineInfo): machines and their barcodes, read
-- through the OleDb stand-in when a work order names a machine barcode.
CREATE TABLE T_Machines (ID_Machine INTEGER PRIMARY KEY, FABRIKAAT TEXT, MODEL TEXT, SERIENUMMER TEXT,
  BEDRIJFSNUMMER TEXT, BOUWJAAR TEXT, URENSTAND TEXT, Eigenaar_Naam TEXT, Eigenaar_Adres TEXT,
  Eigenaar_Plaats TEXT, Eigenaar_Telefoon TEXT, Eigenaar_Email TEXT);
CREATE TABLE T_Machine_Barcode (Barcode TEXT NOT NULL COLLATE NOCASE, ID_M INTEGER NOT NULL);
