-- Tables read by the composer's lookups FRMXXSEOF (offers), FRMXXSEDO (orders), FRMXXSESC
-- (due dates) and by the reference picker FRMXXCOC1 (accounts, leads, contacts, operators).
-- Only the columns these dialogs read. The four shared registries use the column names agreed
-- with the rest of the schema; CREATE TABLE IF NOT EXISTS lets them be declared in both places.

CREATE TABLE IF NOT EXISTS anagra (
  codditt   VARCHAR(12)  NOT NULL,
  an_conto  INTEGER      NOT NULL,
  an_descr1 VARCHAR(60),
  an_email  VARCHAR(255),
  PRIMARY KEY (codditt, an_conto)
);

CREATE TABLE IF NOT EXISTS leads (
  codditt    VARCHAR(12)  NOT NULL,
  le_codlead INTEGER      NOT NULL,
  le_descr1  VARCHAR(60),
  le_email   VARCHAR(255),
  PRIMARY KEY (codditt, le_codlead)
);

CREATE TABLE IF NOT EXISTS operat (
  codditt    VARCHAR(12)  NOT NULL,
  op_nome    VARCHAR(20)  NOT NULL,
  op_descont VARCHAR(60),
  op_email   VARCHAR(255),
  PRIMARY KEY (codditt, op_nome)
);

-- Contacts of an account (og_conto) or of a lead (og_lead); og_descont is the name,
-- og_descont2 the surname.
CREATE TABLE IF NOT EXISTS organig (
  codditt     VARCHAR(12)  NOT NULL,
  og_progr    INTEGER      NOT NULL,
  og_conto    INTEGER      NOT NULL DEFAULT 0,
  og_lead     INTEGER      NOT NULL DEFAULT 0,
  og_descont  VARCHAR(60),
  og_descont2 VARCHAR(60),
  og_email    VARCHAR(255),
  PRIMARY KEY (codditt, og_progr)
);

-- Offers (document type "!"), to an account or to a lead.
CREATE TABLE IF NOT EXISTS offerte (
  codditt    VARCHAR(12) NOT NULL,
  of_anno    INTEGER     NOT NULL,
  of_serie   VARCHAR(3)  NOT NULL DEFAULT ' ',
  of_numero  INTEGER     NOT NULL,
  of_vers    INTEGER     NOT NULL DEFAULT 0,
  of_data    DATE,
  of_conto   INTEGER     NOT NULL DEFAULT 0,
  of_lead    INTEGER     NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, of_anno, of_serie, of_numero, of_vers)
);

-- Orders; or_tipork is the order type of the composer's combo (#, $, H, O, Q, R, V, X, Y).
CREATE TABLE IF NOT EXISTS ordini (
  codditt    VARCHAR(12) NOT NULL,
  or_tipork  CHAR(1)     NOT NULL,
  or_anno    INTEGER     NOT NULL,
  or_serie   VARCHAR(3)  NOT NULL DEFAULT ' ',
  or_numord  INTEGER     NOT NULL,
  or_datord  DATE,
  or_conto   INTEGER     NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, or_tipork, or_anno, or_serie, or_numord)
);

-- Due dates (document type "@"): one row per instalment of a document of an account.
CREATE TABLE IF NOT EXISTS scadenze (
  codditt    VARCHAR(12)   NOT NULL,
  sc_conto   INTEGER       NOT NULL,
  sc_anno    INTEGER       NOT NULL,
  sc_serie   VARCHAR(3)    NOT NULL DEFAULT ' ',
  sc_numero  INTEGER       NOT NULL,
  sc_rata    INTEGER       NOT NULL,
  sc_datsca  DATE,
  sc_importo NUMERIC(18,2) NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, sc_conto, sc_anno, sc_serie, sc_numero, sc_rata)
);
