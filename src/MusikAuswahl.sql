-- Die Musik-Datenbank (C:\Daten\MusikAuswahl.mdb), hier als SQLite-Datei
CREATE TABLE tblAuswahl (ID INTEGER PRIMARY KEY AUTOINCREMENT, Titel TEXT COLLATE NOCASE, Pfad TEXT, Interpret TEXT, Datum TEXT);
CREATE TABLE tblAusgesucht (ID INTEGER PRIMARY KEY AUTOINCREMENT, Titel TEXT, Pfad TEXT, Interpret TEXT);
