-- Schema of the e-mail composer (PostgreSQL), in its plainest form: the tables and columns that
-- the entity CLEXXWMAI, the composer's dialogs and the host's ValCodiceDb and zoom read or
-- write. Every table has the company (codditt). Text flags hold one character; numbers that
-- are codes are INTEGER.

-- E-mail messages: sent messages, drafts (em_bozza = 'S') and received ones.
CREATE TABLE IF NOT EXISTS emails (
  em_id          SERIAL       PRIMARY KEY,
  codditt        VARCHAR(12)  NOT NULL,
  em_utente      VARCHAR(50)  NOT NULL DEFAULT '',   -- user who wrote it
  em_mitt        VARCHAR(255) NOT NULL DEFAULT '',   -- sender (the "per conto di" address when set)
  em_indrisp     VARCHAR(255) NOT NULL DEFAULT ' ',  -- sending account when em_mitt is "per conto di"; reply-to of a received message
  em_oggetto     VARCHAR(255) NOT NULL DEFAULT '',
  em_prior       VARCHAR(1)   NOT NULL DEFAULT '3',  -- '1' high, '3' normal
  em_richric     VARCHAR(1)   NOT NULL DEFAULT ' ',  -- 'S' read receipt requested
  em_notifica    VARCHAR(1)   NOT NULL DEFAULT 'N',  -- 'I' event notice
  em_bozza       VARCHAR(1)   NOT NULL DEFAULT 'N',  -- 'S' draft
  em_data        TIMESTAMP,                          -- when it was saved or sent
  em_testomsg    TEXT         NOT NULL DEFAULT '',   -- body (HTML page)
  em_testotxt    TEXT         NOT NULL DEFAULT '',   -- body (plain text)
  em_idmsgest    VARCHAR(255) NOT NULL DEFAULT '',   -- Message-ID
  em_idmsgserver VARCHAR(255) NOT NULL DEFAULT '',   -- id on the mail server (received messages)
  em_mailserver  VARCHAR(255) NOT NULL DEFAULT '',   -- mailbox a received message arrived in
  em_inrispa     VARCHAR(255) NOT NULL DEFAULT '',   -- Message-ID of the message this one answers or forwards
  em_meeting     VARCHAR(1)   NOT NULL DEFAULT 'N',
  em_useimap     VARCHAR(1)   NOT NULL DEFAULT 'N',
  -- linked document: type (combo of the composer, '-' none), year, series, number, version,
  -- instalment, call, contract
  em_tipork      VARCHAR(1)   NOT NULL DEFAULT '-',
  em_anno        INTEGER      NOT NULL DEFAULT 0,
  em_serie       VARCHAR(3)   NOT NULL DEFAULT ' ',
  em_numord      INTEGER      NOT NULL DEFAULT 0,
  em_vers        INTEGER      NOT NULL DEFAULT 0,
  em_numrata     INTEGER      NOT NULL DEFAULT 0,
  em_codchia     INTEGER      NOT NULL DEFAULT 0,
  em_numcontr    INTEGER      NOT NULL DEFAULT 0,
  -- activity, opportunity, campaign
  em_codcrac     INTEGER      NOT NULL DEFAULT 0,
  em_codoppo     INTEGER      NOT NULL DEFAULT 0,
  em_codcamp     INTEGER      NOT NULL DEFAULT 0
);

-- Recipients (emd_tipodes 'T' to, 'C' cc, 'D' bcc) and linked references ('B').
CREATE TABLE IF NOT EXISTS emaildes (
  emd_id         INTEGER      NOT NULL,
  emd_riga       INTEGER      NOT NULL,
  codditt        VARCHAR(12)  NOT NULL,
  emd_tipodes    VARCHAR(1)   NOT NULL DEFAULT 'T',
  emd_tipodest   VARCHAR(1)   NOT NULL DEFAULT 'I',  -- 'I' recipient, 'E' associated, 'X' other
  emd_dest       VARCHAR(255) NOT NULL DEFAULT ' ',  -- address
  emd_nomedest   VARCHAR(255) NOT NULL DEFAULT ' ',  -- name
  emd_contodest  INTEGER      NOT NULL DEFAULT 0,    -- account
  emd_leaddest   INTEGER      NOT NULL DEFAULT 0,    -- lead
  emd_ogprogr    INTEGER      NOT NULL DEFAULT 0,    -- contact
  emd_opdest     VARCHAR(20)  NOT NULL DEFAULT ' ',  -- operator
  PRIMARY KEY (emd_id, emd_riga)
);

-- Attachments, with the file itself.
CREATE TABLE IF NOT EXISTS emailall (
  ema_id         INTEGER      NOT NULL,
  ema_riga       INTEGER      NOT NULL,
  codditt        VARCHAR(12)  NOT NULL,
  ema_nomf       VARCHAR(255) NOT NULL DEFAULT '',   -- file name
  ema_folder     VARCHAR(255) NOT NULL DEFAULT '',   -- folder the file came from
  ema_cid        VARCHAR(255) NOT NULL DEFAULT '',   -- content id of an image inside the body
  ema_file       BYTEA,
  PRIMARY KEY (ema_id, ema_riga)
);

-- Sender accounts: the address a user sends from, its SMTP server and signature. An account
-- with eda_percontodi = 'S' is offered to every user as "per conto di" (sent on its behalf).
-- An empty eda_utente makes the account every user's.
CREATE TABLE IF NOT EXISTS emailda (
  codditt        VARCHAR(12)  NOT NULL,
  eda_mailserver VARCHAR(255) NOT NULL,              -- address
  eda_utente     VARCHAR(50)  NOT NULL DEFAULT '',
  eda_smtp       VARCHAR(255) NOT NULL DEFAULT '',
  eda_porta      INTEGER      NOT NULL DEFAULT 25,
  eda_ssl        VARCHAR(1)   NOT NULL DEFAULT 'N',
  eda_firma      TEXT         NOT NULL DEFAULT '',   -- HTML signature
  eda_percontodi VARCHAR(1)   NOT NULL DEFAULT 'N',
  PRIMARY KEY (codditt, eda_mailserver, eda_utente)
);

-- Operators (internal people).
CREATE TABLE IF NOT EXISTS operat (
  codditt     VARCHAR(12)  NOT NULL,
  op_nome     VARCHAR(20)  NOT NULL,
  op_descont  VARCHAR(60),
  op_email    VARCHAR(255),
  op_codruaz  VARCHAR(10)  NOT NULL DEFAULT '',      -- role
  PRIMARY KEY (codditt, op_nome)
);

-- Accounts.
CREATE TABLE IF NOT EXISTS anagra (
  codditt   VARCHAR(12)  NOT NULL,
  an_conto  INTEGER      NOT NULL,
  an_descr1 VARCHAR(60),
  an_email  VARCHAR(255),
  PRIMARY KEY (codditt, an_conto)
);

-- Leads.
CREATE TABLE IF NOT EXISTS leads (
  codditt    VARCHAR(12)  NOT NULL,
  le_codlead INTEGER      NOT NULL,
  le_descr1  VARCHAR(60),
  le_email   VARCHAR(255),
  PRIMARY KEY (codditt, le_codlead)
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
  og_codruaz  VARCHAR(10)  NOT NULL DEFAULT '',      -- role
  PRIMARY KEY (codditt, og_progr)
);

-- Roles.
CREATE TABLE IF NOT EXISTS tabruaz (
  codditt    VARCHAR(12)  NOT NULL,
  tb_codruaz VARCHAR(10)  NOT NULL,
  tb_desruaz VARCHAR(60),
  PRIMARY KEY (codditt, tb_codruaz)
);

-- Activity types: tb_tipolc 'E' and tb_prevcons 'S' let an activity close when its e-mail is sent.
CREATE TABLE IF NOT EXISTS tabtaco (
  codditt     VARCHAR(12)  NOT NULL,
  tb_codtaco  INTEGER      NOT NULL,
  tb_destaco  VARCHAR(60),
  tb_tipolc   VARCHAR(1)   NOT NULL DEFAULT ' ',
  tb_prevcons VARCHAR(1)   NOT NULL DEFAULT 'N',
  PRIMARY KEY (codditt, tb_codtaco)
);

-- Activities; the numbers come from the column's sequence (CractNuma).
CREATE TABLE IF NOT EXISTS cract (
  codditt    VARCHAR(12)  NOT NULL,
  ca_codcrac SERIAL,
  ca_descr   VARCHAR(255),
  ca_codtaco INTEGER      NOT NULL DEFAULT 0,
  ca_status  VARCHAR(1)   NOT NULL DEFAULT ' ',      -- only 'D' ones close when their e-mail is sent
  PRIMARY KEY (codditt, ca_codcrac)
);

-- Campaigns.
CREATE TABLE IF NOT EXISTS tabcamp (
  codditt    VARCHAR(12)  NOT NULL,
  tb_codcamp INTEGER      NOT NULL,
  tb_descamp VARCHAR(60),
  PRIMARY KEY (codditt, tb_codcamp)
);

-- Opportunities.
CREATE TABLE IF NOT EXISTS opport (
  codditt    VARCHAR(12)  NOT NULL,
  op_codoppo INTEGER      NOT NULL,
  op_descr   VARCHAR(255),
  PRIMARY KEY (codditt, op_codoppo)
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

-- Documents (types A..Z) read by the host's document zoom.
CREATE TABLE IF NOT EXISTS testmag (
  codditt    VARCHAR(12) NOT NULL,
  tm_tipork  VARCHAR(1)  NOT NULL,
  tm_anno    INTEGER     NOT NULL,
  tm_serie   VARCHAR(3)  NOT NULL DEFAULT ' ',
  tm_numdoc  INTEGER     NOT NULL,
  tm_conto   INTEGER     NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc)
);
