-- Rows every test starts from: company PROVA, user admin with a sender account on the local
-- SMTP server (port filled in by the tests), operators, accounts, leads, contacts, roles.
INSERT INTO emailda (codditt, eda_mailserver, eda_utente, eda_smtp, eda_porta, eda_firma, eda_percontodi) VALUES
  ('PROVA', 'io@prova.example', 'admin', '127.0.0.1', @porta, '<b>Mario Rossi</b>', 'N'),
  ('PROVA', 'vendite@prova.example', 'admin', '127.0.0.1', @porta, '<i>Ufficio vendite</i>', 'N'),
  ('PROVA', 'info@prova.example', '', '127.0.0.1', @porta, '', 'S');
INSERT INTO operat (codditt, op_nome, op_descont, op_email, op_codruaz) VALUES
  ('PROVA', 'MARIO', 'Mario Rossi', 'mario@prova.example', 'COMM'),
  ('PROVA', 'LUCIA', 'Lucia Bianchi', 'lucia@prova.example', '');
INSERT INTO anagra (codditt, an_conto, an_descr1, an_email) VALUES
  ('PROVA', 1001, 'Alfa Srl', 'alfa@cliente.example');
INSERT INTO leads (codditt, le_codlead, le_descr1, le_email) VALUES
  ('PROVA', 7, 'Beta Spa', 'beta@lead.example');
INSERT INTO organig (codditt, og_progr, og_conto, og_lead, og_descont, og_descont2, og_email, og_codruaz) VALUES
  ('PROVA', 1, 1001, 0, 'Anna', 'Verdi', 'anna@cliente.example', 'COMM'),
  ('PROVA', 2, 0, 7, 'Paolo', 'Neri', 'paolo@lead.example', '');
INSERT INTO tabruaz (codditt, tb_codruaz, tb_desruaz) VALUES ('PROVA', 'COMM', 'Commerciale');
