-- Empty parts catalogue (MariaDB). BaseDB.CreateCatalogue runs this file in a new database.
-- Values that are codes: documents.type 0 standard, 1 user, 2 project; documents.status is a
-- STATUS value; smap_type is a PROP_CLASS value; sourcefilepath '#' (or '#@') means no source file.

CREATE TABLE dbinfo (
  name  VARCHAR(64) NOT NULL PRIMARY KEY,
  value VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

INSERT INTO dbinfo (name, value) VALUES ('version', '10000');

CREATE TABLE categories (
  id_cat        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  branch        VARCHAR(1000) NOT NULL,       -- tree path, levels separated by '\'
  specification VARCHAR(255) NULL,
  version       INT NOT NULL DEFAULT 0,       -- part version of the category
  aGUID         VARCHAR(64) NULL,             -- category GUID
  priority      INT NOT NULL DEFAULT 0,
  KEY ix_cat_guid (aGUID),
  KEY ix_cat_branch (branch(255))
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE documents (
  id_doc         INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_cat         INT NULL,                    -- NULL for user and project documents
  filepath       VARCHAR(1000) NOT NULL,
  sourcefilepath VARCHAR(1000) NOT NULL DEFAULT '#',
  partname       VARCHAR(255) NULL,
  type           INT NOT NULL DEFAULT 0,
  status         INT NOT NULL DEFAULT 0,
  priority       INT NOT NULL DEFAULT 0,
  aGUID          VARCHAR(64) NULL,            -- document (variant) GUID
  filedate       DATETIME NULL,               -- file time when last read
  KEY ix_doc_cat (id_cat),
  KEY ix_doc_fp (filepath(255)),
  KEY ix_doc_guid (aGUID),
  CONSTRAINT fk_doc_cat FOREIGN KEY (id_cat) REFERENCES categories (id_cat) ON DELETE CASCADE
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE properties (
  id_prop   INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  name      VARCHAR(255) NOT NULL,
  id_guid   VARCHAR(64) NOT NULL,             -- property GUID
  smap_type SMALLINT NOT NULL DEFAULT 0,
  unit      VARCHAR(32) NULL,
  UNIQUE KEY ux_prop_guid (id_guid)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- property values of documents
CREATE TABLE docpropvalues (
  id_doc  INT NOT NULL,
  id_prop INT NOT NULL,
  value   VARCHAR(1000) NULL,
  PRIMARY KEY (id_doc, id_prop),
  KEY ix_dpv_prop (id_prop),
  CONSTRAINT fk_dpv_doc FOREIGN KEY (id_doc) REFERENCES documents (id_doc) ON DELETE CASCADE,
  CONSTRAINT fk_dpv_prop FOREIGN KEY (id_prop) REFERENCES properties (id_prop) ON DELETE CASCADE
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- custom property values of categories (they hold for every document of the category)
CREATE TABLE catpropvalues (
  id_cat  INT NOT NULL,
  id_prop INT NOT NULL,
  value   VARCHAR(1000) NULL,
  PRIMARY KEY (id_cat, id_prop),
  KEY ix_cpv_prop (id_prop),
  CONSTRAINT fk_cpv_cat FOREIGN KEY (id_cat) REFERENCES categories (id_cat) ON DELETE CASCADE,
  CONSTRAINT fk_cpv_prop FOREIGN KEY (id_prop) REFERENCES properties (id_prop) ON DELETE CASCADE
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- denormalised document property values (documents x categories x properties), rebuilt by
-- Administrative.insertDataIntoDocPropVals; a document's own value wins over its category's
CREATE TABLE docpropvals (
  id_doc    INT NOT NULL,
  id_cat    INT NULL,
  id_prop   INT NOT NULL,
  filepath  VARCHAR(1000) NULL,
  partname  VARCHAR(255) NULL,
  branch    VARCHAR(1000) NULL,
  name      VARCHAR(255) NULL,                -- property name
  id_guid   VARCHAR(64) NULL,                 -- property GUID
  smap_type SMALLINT NULL,
  value     VARCHAR(1000) NULL,
  PRIMARY KEY (id_doc, id_prop),
  KEY ix_dpvs_cat (id_cat),
  KEY ix_dpvs_prop (id_prop)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- priority names: id 0..9, lang is the grid column name (a Language number as text)
CREATE TABLE priority (
  id   INT NOT NULL,
  lang VARCHAR(16) NOT NULL,
  name VARCHAR(255) NULL,
  PRIMARY KEY (id, lang)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- stored root paths of the registered files; Type 1 = a root shown in "change paths"
CREATE TABLE paths (
  id_path INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Path    VARCHAR(1000) NOT NULL,
  Type    INT NOT NULL DEFAULT 1
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
