-- The delivered library database (QuickDB): an SQLite file, read by LocalDb.
-- dbinfo 'version' is the library version. Paths are relative to the standard folder.
CREATE TABLE dbinfo (name TEXT PRIMARY KEY, value TEXT);
CREATE TABLE categories (id_cat INTEGER PRIMARY KEY, branch TEXT NOT NULL, specification TEXT,
  version INTEGER NOT NULL DEFAULT 0, aguid TEXT);
CREATE TABLE documents (id_doc INTEGER PRIMARY KEY, id_cat INTEGER NOT NULL REFERENCES categories(id_cat),
  filepath TEXT NOT NULL, sourcefilepath TEXT NOT NULL, partname TEXT, aguid TEXT);
CREATE TABLE properties (id_prop INTEGER PRIMARY KEY, name TEXT NOT NULL, id_guid TEXT NOT NULL UNIQUE,
  smap_type INTEGER NOT NULL DEFAULT 0);
CREATE TABLE docpropvalues (id_doc INTEGER NOT NULL, id_prop INTEGER NOT NULL, value TEXT,
  PRIMARY KEY (id_doc, id_prop));
