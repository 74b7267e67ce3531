-- Stand-in for the host program's SQL Server database: the tables and columns that the plug-in's
-- SQL and the host stand-in use, run once when the database file is new.
create table ixuser (ID integer primary key autoincrement, Name text, PNR text, [User] text);
create table ixDoc (ID integer primary key autoincrement, Path text, Name text, Label text, Ext text, HID text, RKV text, RKVID text,
  Tooltip text, Words text, Categories text, CRUID integer, CRDAT datetime);
create table T_DOC_EXT (DocID integer primary key, CategoryID integer, WID integer, RKV_ID text, Bezeichnung text, AZ text,
  Datum_Vertrag text, Datum_Beginn text, Datum_Ende text, Datum_Erinnerung text, FirmenID integer, Schlagwoerter text,
  Schlagwoerter2 text, LaufzeitVon datetime, LaufzeitBis datetime, Kurzinfo text);
create table T_DOC_CAT (CategoryID integer primary key, Category text, CatDir text, ProvidedName text);
create table T_DOC_WORDTOCAT (CategoryID integer, WID integer, Word text, primary key (CategoryID, WID));
create table T_DOC_NORM (AutoID integer primary key autoincrement, Norm text, Code text, Nr text, Teil text, HauptabschnittNr text,
  Zusaetze text, Haupttext text, Textteil text, TextHauptabschnitt text, Ausgabedatum datetime, Form text, Sprache text, Archiv text,
  Zusatz text, Datei text, DocID integer, CRUID integer, CRDAT datetime, CHUID integer, CHDAT datetime);
create table T_DOC_SCHLAGWORT (AutoID integer primary key autoincrement, Schlagwort text, Unterscheidung text default 'Schlagwort', Systemschlagwort integer,
  CRUID integer, CRDAT datetime);
create table T_DOC_BIN (DocID integer primary key, Content blob);
create table T_LIEGENSCHAFT (LIEGID text primary key, Wirtschaftskoerper text, Objekttyp text, KBEZ text, Strasse text);
create table T_OBJEKT (LIEGID text, OBJID text, BEZ text, primary key (LIEGID, OBJID));
create table T_FIRMENVERWALTUNG (AutoId integer primary key autoincrement, Firma text);
create table T_PM_DOC (AutoID integer primary key autoincrement, RKVID text, Bezeichnung text);
create table ATV_Auftrag (Auftragsnummer text, Standort text, Kurztitel text, IsPos integer);
create table t_fms_person (PNR text, DVERNR text, Ident text, Dort text);
create table PIDX (HID text primary key, RKV_ID text, STATE integer);
create table PIDX_FULLNAMES (HID text primary key, FullName text);
-- the stand-in's own: rights, list layouts, document assignments, photo metadata
create table T_HOST_RECHTE (UserID integer, Modul text, LIEGID text, HID text, AllowRead integer, AllowWrite integer,
  GroupLevel integer, SGAdmin integer);
create table T_HOST_LISTENANSICHT (Modul text, Ansicht text, UserID integer, Spalte text, Eigenschaft text, Wert text,
  primary key (Modul, Ansicht, UserID, Spalte, Eigenschaft));
create table T_HOST_DOKZUWEISUNG (AutoID integer primary key autoincrement, VertragID integer, DocID integer, ProzessID integer,
  SubProzessID integer, CRUID integer, CRDAT datetime);
create table T_HOST_BILDMETADATEN (DocID integer primary key, Breite integer, Hoehe integer, Aufnahmedatum text);
