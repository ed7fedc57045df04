-- email.mdb ([Directories] DatabaseEmail): one row per e-mail sent.
CREATE TABLE emailsent (
  ID         INTEGER PRIMARY KEY AUTOINCREMENT,
  Date_Send  DATETIME,
  Aan        TEXT,
  AanNaam    TEXT,
  Onderwerp  TEXT,
  Bericht    TEXT,
  Inspecteur TEXT
);
