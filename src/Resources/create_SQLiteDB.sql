-- Schema of a Palettenkonto database (SQLite), read by clsDBSQLite.DBCreate and DBRefresh.
-- Each statement ends at a line holding only the split marker; text after the last marker does not run.
-- All statements run in one transaction, errors are only logged, so every statement must also run
-- over an existing schema (DBRefresh).
CREATE TABLE IF NOT EXISTS system (
    key TEXT NOT NULL PRIMARY KEY,
    value TEXT NOT NULL DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS connections (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    tick INTEGER NOT NULL DEFAULT 0,
    benutzername TEXT NOT NULL DEFAULT '',
    logon_time INTEGER NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS tablechanges (
    tablename TEXT NOT NULL PRIMARY KEY,
    value INTEGER NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS benutzer (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    benutzername TEXT NOT NULL DEFAULT '',
    kennwort TEXT NOT NULL DEFAULT '',
    rechte TEXT NOT NULL DEFAULT '',
    vorname TEXT NOT NULL DEFAULT '',
    nachname TEXT NOT NULL DEFAULT '',
    tel TEXT NOT NULL DEFAULT '',
    fax TEXT NOT NULL DEFAULT '',
    email TEXT NOT NULL DEFAULT '',
    lockedtp INTEGER NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS groups (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    type TEXT NOT NULL DEFAULT '',
    name TEXT NOT NULL DEFAULT '',
    rechte TEXT NOT NULL DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS grouprelations (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    type TEXT NOT NULL DEFAULT '',
    group_key INTEGER NOT NULL DEFAULT 0,
    type_key INTEGER NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS tauschpartner (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    kurzbez TEXT NOT NULL DEFAULT '',
    refno TEXT NOT NULL DEFAULT '',
    bez1 TEXT NOT NULL DEFAULT '',
    bez2 TEXT NOT NULL DEFAULT '',
    strasse TEXT NOT NULL DEFAULT '',
    land TEXT NOT NULL DEFAULT '',
    plz TEXT NOT NULL DEFAULT '',
    ort TEXT NOT NULL DEFAULT '',
    email TEXT NOT NULL DEFAULT '',
    tel TEXT NOT NULL DEFAULT '',
    fax TEXT NOT NULL DEFAULT '',
    text_info TEXT NOT NULL DEFAULT '',
    text_tauschbeleg TEXT NOT NULL DEFAULT '',
    text_auswertung TEXT NOT NULL DEFAULT '',
    create_user TEXT NOT NULL DEFAULT '',
    create_time INTEGER NOT NULL DEFAULT 0,
    edit_user TEXT NOT NULL DEFAULT '',
    edit_time INTEGER NOT NULL DEFAULT 0,
    inaktiv INTEGER NOT NULL DEFAULT 0,
    killed INTEGER NOT NULL DEFAULT 0,
    lock INTEGER NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS ladungstraeger (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    kurzbez TEXT NOT NULL DEFAULT '',
    refno TEXT NOT NULL DEFAULT '',
    bez1 TEXT NOT NULL DEFAULT '',
    bez2 TEXT NOT NULL DEFAULT '',
    create_user TEXT NOT NULL DEFAULT '',
    create_time INTEGER NOT NULL DEFAULT 0,
    edit_user TEXT NOT NULL DEFAULT '',
    edit_time INTEGER NOT NULL DEFAULT 0,
    inaktiv INTEGER NOT NULL DEFAULT 0,
    killed INTEGER NOT NULL DEFAULT 0,
    lock INTEGER NOT NULL DEFAULT 0,
    image TEXT NOT NULL DEFAULT '',
    price REAL NOT NULL DEFAULT 0,
    weight REAL NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS bewegungen_kopf (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    belegnr TEXT NOT NULL DEFAULT '',
    text TEXT NOT NULL DEFAULT '',
    zeit INTEGER NOT NULL DEFAULT 0,
    tp1_key INTEGER NOT NULL DEFAULT 0,
    tp2_key INTEGER NOT NULL DEFAULT 0,
    create_user TEXT NOT NULL DEFAULT '',
    create_time INTEGER NOT NULL DEFAULT 0,
    edit_user TEXT NOT NULL DEFAULT '',
    edit_time INTEGER NOT NULL DEFAULT 0,
    userfield1 TEXT NOT NULL DEFAULT '',
    userfield2 TEXT NOT NULL DEFAULT '',
    userfield3 TEXT NOT NULL DEFAULT '',
    lock INTEGER NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS bewegungen (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    bewegungen_kopf_key INTEGER NOT NULL DEFAULT 0,
    lt_key INTEGER NOT NULL DEFAULT 0,
    tp1_lt INTEGER NOT NULL DEFAULT 0,
    tp1_lt_multi INTEGER NOT NULL DEFAULT 1,
    tp2_lt INTEGER NOT NULL DEFAULT 0,
    tp2_lt_multi INTEGER NOT NULL DEFAULT 1,
    bemerkung TEXT NOT NULL DEFAULT '',
    valid_key INTEGER NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS bestand (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    tp_key INTEGER NOT NULL DEFAULT 0,
    lt_key INTEGER NOT NULL DEFAULT 0,
    value INTEGER NOT NULL DEFAULT 0,
    minvalue INTEGER NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS validated (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    create_user TEXT NOT NULL DEFAULT '',
    create_time INTEGER NOT NULL DEFAULT 0,
    bemerkung TEXT NOT NULL DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS signaturen (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    bewegungen_kopf_key INTEGER NOT NULL DEFAULT 0,
    signatur TEXT NOT NULL DEFAULT '',
    signaturname TEXT NOT NULL DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS wiedervorlage (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    bewegung_kopf_key INTEGER NOT NULL DEFAULT 0,
    wvtext TEXT NOT NULL DEFAULT '',
    wvdatum INTEGER NOT NULL DEFAULT 0,
    create_user TEXT NOT NULL DEFAULT '',
    create_time INTEGER NOT NULL DEFAULT 0,
    edit_user TEXT NOT NULL DEFAULT '',
    edit_time INTEGER NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS userlist (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    userfield_number INTEGER NOT NULL DEFAULT 0,
    value TEXT NOT NULL DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS mobil_connections (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    tag TEXT NOT NULL DEFAULT '',
    mobilename TEXT NOT NULL DEFAULT '',
    benutzer_key INTEGER NOT NULL DEFAULT 0,
    enddate INTEGER NOT NULL DEFAULT 0,
    startdate INTEGER NOT NULL DEFAULT 0,
    token TEXT NOT NULL DEFAULT '',
    mobil_token TEXT NOT NULL DEFAULT '',
    lastcontact TEXT
)
GO!
CREATE TABLE IF NOT EXISTS mobil_log (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    datetime TEXT NOT NULL DEFAULT '',
    benutzer TEXT DEFAULT '',
    token TEXT DEFAULT '',
    action TEXT DEFAULT '',
    version TEXT DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS mobil_bewegungen_kopf (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    session_id TEXT NOT NULL DEFAULT '',
    belegnr TEXT DEFAULT '',
    text TEXT DEFAULT '',
    zeit TEXT DEFAULT '',
    tp1_key INTEGER NOT NULL DEFAULT 0,
    tp2_key INTEGER NOT NULL DEFAULT 0,
    create_user TEXT DEFAULT '',
    create_time TEXT DEFAULT '',
    userfield1 TEXT DEFAULT '',
    userfield2 TEXT DEFAULT '',
    userfield3 TEXT DEFAULT '',
    signatur TEXT DEFAULT '',
    signaturname TEXT DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS mobil_bewegungen (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    bewegungen_kopf_key INTEGER NOT NULL DEFAULT 0,
    session_id TEXT NOT NULL DEFAULT '',
    lt_key INTEGER NOT NULL DEFAULT 0,
    tp1_lt INTEGER NOT NULL DEFAULT 0,
    tp2_lt INTEGER NOT NULL DEFAULT 0,
    bemerkung TEXT DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS mobil_photos (
    key INTEGER PRIMARY KEY AUTOINCREMENT,
    bewegungen_kopf_key INTEGER NOT NULL DEFAULT 0,
    session_id TEXT NOT NULL DEFAULT '',
    photo TEXT DEFAULT ''
)
GO!
INSERT OR IGNORE INTO tablechanges (tablename, value) VALUES ('tauschpartner', 0), ('ladungstraeger', 0), ('bewegungen_kopf', 0), ('bewegungen', 0)
GO!
CREATE TRIGGER IF NOT EXISTS tablechanges_tauschpartner_insert AFTER INSERT ON tauschpartner
BEGIN UPDATE tablechanges SET value = value + 1 WHERE tablename = 'tauschpartner'; END
GO!
CREATE TRIGGER IF NOT EXISTS tablechanges_tauschpartner_update AFTER UPDATE ON tauschpartner
BEGIN UPDATE tablechanges SET value = value + 1 WHERE tablename = 'tauschpartner'; END
GO!
CREATE TRIGGER IF NOT EXISTS tablechanges_tauschpartner_delete AFTER DELETE ON tauschpartner
BEGIN UPDATE tablechanges SET value = value + 1 WHERE tablename = 'tauschpartner'; END
GO!
CREATE TRIGGER IF NOT EXISTS tablechanges_ladungstraeger_insert AFTER INSERT ON ladungstraeger
BEGIN UPDATE tablechanges SET value = value + 1 WHERE tablename = 'ladungstraeger'; END
GO!
CREATE TRIGGER IF NOT EXISTS tablechanges_ladungstraeger_update AFTER UPDATE ON ladungstraeger
BEGIN UPDATE tablechanges SET value = value + 1 WHERE tablename = 'ladungstraeger'; END
GO!
CREATE TRIGGER IF NOT EXISTS tablechanges_ladungstraeger_delete AFTER DELETE ON ladungstraeger
BEGIN UPDATE tablechanges SET value = value + 1 WHERE tablename = 'ladungstraeger'; END
GO!
CREATE TRIGGER IF NOT EXISTS tablechanges_bewegungen_kopf_insert AFTER INSERT ON bewegungen_kopf
BEGIN UPDATE tablechanges SET value = value + 1 WHERE tablename = 'bewegungen_kopf'; END
GO!
CREATE TRIGGER IF NOT EXISTS tablechanges_bewegungen_kopf_update AFTER UPDATE ON bewegungen_kopf
BEGIN UPDATE tablechanges SET value = value + 1 WHERE tablename = 'bewegungen_kopf'; END
GO!
CREATE TRIGGER IF NOT EXISTS tablechanges_bewegungen_kopf_delete AFTER DELETE ON bewegungen_kopf
BEGIN UPDATE tablechanges SET value = value + 1 WHERE tablename = 'bewegungen_kopf'; END
GO!
CREATE TRIGGER IF NOT EXISTS tablechanges_bewegungen_insert AFTER INSERT ON bewegungen
BEGIN UPDATE tablechanges SET value = value + 1 WHERE tablename = 'bewegungen'; END
GO!
CREATE TRIGGER IF NOT EXISTS tablechanges_bewegungen_update AFTER UPDATE ON bewegungen
BEGIN UPDATE tablechanges SET value = value + 1 WHERE tablename = 'bewegungen'; END
GO!
CREATE TRIGGER IF NOT EXISTS tablechanges_bewegungen_delete AFTER DELETE ON bewegungen
BEGIN UPDATE tablechanges SET value = value + 1 WHERE tablename = 'bewegungen'; END
GO!
CREATE INDEX IF NOT EXISTS ix_bewegungen_bewegungen_kopf_key ON bewegungen (bewegungen_kopf_key)
GO!
CREATE INDEX IF NOT EXISTS ix_bewegungen_lt_key ON bewegungen (lt_key)
GO!
CREATE INDEX IF NOT EXISTS ix_bewegungen_kopf_tp1_key ON bewegungen_kopf (tp1_key)
GO!
CREATE INDEX IF NOT EXISTS ix_bewegungen_kopf_tp2_key ON bewegungen_kopf (tp2_key)
GO!
CREATE INDEX IF NOT EXISTS ix_bewegungen_kopf_zeit ON bewegungen_kopf (zeit)
GO!
CREATE INDEX IF NOT EXISTS ix_grouprelations_group ON grouprelations (type, group_key)
GO!
CREATE INDEX IF NOT EXISTS ix_grouprelations_type ON grouprelations (type, type_key)
GO!
CREATE INDEX IF NOT EXISTS ix_bestand_tp_lt ON bestand (tp_key, lt_key)
GO!
CREATE INDEX IF NOT EXISTS ix_wiedervorlage_kopf_key ON wiedervorlage (bewegung_kopf_key)
GO!
CREATE INDEX IF NOT EXISTS ix_signaturen_kopf_key ON signaturen (bewegungen_kopf_key)
GO!
INSERT OR REPLACE INTO system (key, value) VALUES ('dbversion', '%%VERSION%%')
GO!
