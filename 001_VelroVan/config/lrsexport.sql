-- The results that LRS Manager exports ([Directories] ExportDBLRSManager; the table name is
-- [Export] TabelResultaten of lrsmanager.ini, Resultaten by default), from which an assigned
-- round gets the object's historic values (.ISH).
CREATE TABLE Resultaten (ID TEXT, IDObject INTEGER, IDInspec TEXT COLLATE NOCASE, DatumOpname TEXT,
  IDLrs TEXT, IDMpt TEXT, IDMpt2 TEXT, IDMpt3 TEXT, IDMpt4 TEXT, IDMpt5 TEXT, IDPara TEXT,
  "Date" TEXT, "Time" TEXT, Code TEXT, Waarde1 TEXT, Waarde2 TEXT, X TEXT, Y TEXT, Z TEXT, HDOP TEXT, SAT TEXT,
  Resultaat TEXT, Eenheid TEXT, Acties TEXT, Opmerking TEXT, Parameter TEXT, Assembly TEXT, Inspection TEXT,
  Disapproved INTEGER DEFAULT 0);
