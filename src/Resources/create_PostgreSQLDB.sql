-- Schema of a Palettenkonto database (PostgreSQL), read by clsDBPostgreSQL.DBCreate and DBRefresh.
-- Each statement ends at a line holding only the split marker; text after the last marker does not run.
-- Every statement runs on its own (autocommit), errors are only logged, so every statement must also
-- run over an existing schema (DBRefresh). Keys are serial columns named key, because ExecuteNonQuery
-- reads a new key through pg_get_serial_sequence('<table>', 'key'). No foreign keys: the program runs
-- ALTER TABLE ... DISABLE TRIGGER ALL as table owner.
CREATE TABLE IF NOT EXISTS system (
    key text NOT NULL PRIMARY KEY,
    value text NOT NULL DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS connections (
    key serial PRIMARY KEY,
    tick integer NOT NULL DEFAULT 0,
    benutzername text NOT NULL DEFAULT '',
    logon_time bigint NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS tablechanges (
    tablename text NOT NULL PRIMARY KEY,
    value bigint NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS benutzer (
    key serial PRIMARY KEY,
    benutzername text NOT NULL DEFAULT '',
    kennwort text NOT NULL DEFAULT '',
    rechte text NOT NULL DEFAULT '',
    vorname text NOT NULL DEFAULT '',
    nachname text NOT NULL DEFAULT '',
    tel text NOT NULL DEFAULT '',
    fax text NOT NULL DEFAULT '',
    email text NOT NULL DEFAULT '',
    lockedtp integer NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS groups (
    key serial PRIMARY KEY,
    type text NOT NULL DEFAULT '',
    name text NOT NULL DEFAULT '',
    rechte text NOT NULL DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS grouprelations (
    key serial PRIMARY KEY,
    type text NOT NULL DEFAULT '',
    group_key integer NOT NULL DEFAULT 0,
    type_key integer NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS tauschpartner (
    key serial PRIMARY KEY,
    kurzbez text NOT NULL DEFAULT '',
    refno text NOT NULL DEFAULT '',
    bez1 text NOT NULL DEFAULT '',
    bez2 text NOT NULL DEFAULT '',
    strasse text NOT NULL DEFAULT '',
    land text NOT NULL DEFAULT '',
    plz text NOT NULL DEFAULT '',
    ort text NOT NULL DEFAULT '',
    email text NOT NULL DEFAULT '',
    tel text NOT NULL DEFAULT '',
    fax text NOT NULL DEFAULT '',
    text_info text NOT NULL DEFAULT '',
    text_tauschbeleg text NOT NULL DEFAULT '',
    text_auswertung text NOT NULL DEFAULT '',
    create_user text NOT NULL DEFAULT '',
    create_time bigint NOT NULL DEFAULT 0,
    edit_user text NOT NULL DEFAULT '',
    edit_time bigint NOT NULL DEFAULT 0,
    inaktiv integer NOT NULL DEFAULT 0,
    killed integer NOT NULL DEFAULT 0,
    lock integer NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS ladungstraeger (
    key serial PRIMARY KEY,
    kurzbez text NOT NULL DEFAULT '',
    refno text NOT NULL DEFAULT '',
    bez1 text NOT NULL DEFAULT '',
    bez2 text NOT NULL DEFAULT '',
    create_user text NOT NULL DEFAULT '',
    create_time bigint NOT NULL DEFAULT 0,
    edit_user text NOT NULL DEFAULT '',
    edit_time bigint NOT NULL DEFAULT 0,
    inaktiv integer NOT NULL DEFAULT 0,
    killed integer NOT NULL DEFAULT 0,
    lock integer NOT NULL DEFAULT 0,
    image text NOT NULL DEFAULT '',
    price double precision NOT NULL DEFAULT 0,
    weight double precision NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS bewegungen_kopf (
    key serial PRIMARY KEY,
    belegnr text NOT NULL DEFAULT '',
    text text NOT NULL DEFAULT '',
    zeit bigint NOT NULL DEFAULT 0,
    tp1_key integer NOT NULL DEFAULT 0,
    tp2_key integer NOT NULL DEFAULT 0,
    create_user text NOT NULL DEFAULT '',
    create_time bigint NOT NULL DEFAULT 0,
    edit_user text NOT NULL DEFAULT '',
    edit_time bigint NOT NULL DEFAULT 0,
    userfield1 text NOT NULL DEFAULT '',
    userfield2 text NOT NULL DEFAULT '',
    userfield3 text NOT NULL DEFAULT '',
    lock integer NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS bewegungen (
    key serial PRIMARY KEY,
    bewegungen_kopf_key integer NOT NULL DEFAULT 0,
    lt_key integer NOT NULL DEFAULT 0,
    tp1_lt integer NOT NULL DEFAULT 0,
    tp1_lt_multi integer NOT NULL DEFAULT 1,
    tp2_lt integer NOT NULL DEFAULT 0,
    tp2_lt_multi integer NOT NULL DEFAULT 1,
    bemerkung text NOT NULL DEFAULT '',
    valid_key integer NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS bestand (
    key serial PRIMARY KEY,
    tp_key integer NOT NULL DEFAULT 0,
    lt_key integer NOT NULL DEFAULT 0,
    value integer NOT NULL DEFAULT 0,
    minvalue integer NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS validated (
    key serial PRIMARY KEY,
    create_user text NOT NULL DEFAULT '',
    create_time bigint NOT NULL DEFAULT 0,
    bemerkung text NOT NULL DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS signaturen (
    key serial PRIMARY KEY,
    bewegungen_kopf_key integer NOT NULL DEFAULT 0,
    signatur text NOT NULL DEFAULT '',
    signaturname text NOT NULL DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS wiedervorlage (
    key serial PRIMARY KEY,
    bewegung_kopf_key integer NOT NULL DEFAULT 0,
    wvtext text NOT NULL DEFAULT '',
    wvdatum bigint NOT NULL DEFAULT 0,
    create_user text NOT NULL DEFAULT '',
    create_time bigint NOT NULL DEFAULT 0,
    edit_user text NOT NULL DEFAULT '',
    edit_time bigint NOT NULL DEFAULT 0
)
GO!
CREATE TABLE IF NOT EXISTS userlist (
    key serial PRIMARY KEY,
    userfield_number integer NOT NULL DEFAULT 0,
    value text NOT NULL DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS mobil_connections (
    key serial PRIMARY KEY,
    tag text NOT NULL DEFAULT '',
    mobilename text NOT NULL DEFAULT '',
    benutzer_key integer NOT NULL DEFAULT 0,
    enddate bigint NOT NULL DEFAULT 0,
    startdate bigint NOT NULL DEFAULT 0,
    token text NOT NULL DEFAULT '',
    mobil_token text NOT NULL DEFAULT '',
    lastcontact text
)
GO!
CREATE TABLE IF NOT EXISTS mobil_log (
    key serial PRIMARY KEY,
    datetime text NOT NULL DEFAULT '',
    benutzer text DEFAULT '',
    token text DEFAULT '',
    action text DEFAULT '',
    version text DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS mobil_bewegungen_kopf (
    key serial PRIMARY KEY,
    session_id text NOT NULL DEFAULT '',
    belegnr text DEFAULT '',
    text text DEFAULT '',
    zeit text DEFAULT '',
    tp1_key integer NOT NULL DEFAULT 0,
    tp2_key integer NOT NULL DEFAULT 0,
    create_user text DEFAULT '',
    create_time text DEFAULT '',
    userfield1 text DEFAULT '',
    userfield2 text DEFAULT '',
    userfield3 text DEFAULT '',
    signatur text DEFAULT '',
    signaturname text DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS mobil_bewegungen (
    key serial PRIMARY KEY,
    bewegungen_kopf_key integer NOT NULL DEFAULT 0,
    session_id text NOT NULL DEFAULT '',
    lt_key integer NOT NULL DEFAULT 0,
    tp1_lt integer NOT NULL DEFAULT 0,
    tp2_lt integer NOT NULL DEFAULT 0,
    bemerkung text DEFAULT ''
)
GO!
CREATE TABLE IF NOT EXISTS mobil_photos (
    key serial PRIMARY KEY,
    bewegungen_kopf_key integer NOT NULL DEFAULT 0,
    session_id text NOT NULL DEFAULT '',
    photo text DEFAULT ''
)
GO!
INSERT INTO tablechanges (tablename, value) VALUES ('tauschpartner', 0), ('ladungstraeger', 0), ('bewegungen_kopf', 0), ('bewegungen', 0) ON CONFLICT (tablename) DO NOTHING
GO!
CREATE OR REPLACE FUNCTION tablechanges_zaehlen() RETURNS trigger LANGUAGE plpgsql AS $$
BEGIN
    UPDATE tablechanges SET value = value + 1 WHERE tablename = TG_TABLE_NAME;
    RETURN NULL;
END
$$
GO!
DO $$
BEGIN
    IF NOT EXISTS (SELECT 1 FROM pg_trigger WHERE tgrelid = 'tauschpartner'::regclass AND tgname = 'tablechanges_tauschpartner') THEN
        CREATE TRIGGER tablechanges_tauschpartner AFTER INSERT OR UPDATE OR DELETE ON tauschpartner FOR EACH STATEMENT EXECUTE PROCEDURE tablechanges_zaehlen();
    END IF;
END
$$
GO!
DO $$
BEGIN
    IF NOT EXISTS (SELECT 1 FROM pg_trigger WHERE tgrelid = 'ladungstraeger'::regclass AND tgname = 'tablechanges_ladungstraeger') THEN
        CREATE TRIGGER tablechanges_ladungstraeger AFTER INSERT OR UPDATE OR DELETE ON ladungstraeger FOR EACH STATEMENT EXECUTE PROCEDURE tablechanges_zaehlen();
    END IF;
END
$$
GO!
DO $$
BEGIN
    IF NOT EXISTS (SELECT 1 FROM pg_trigger WHERE tgrelid = 'bewegungen_kopf'::regclass AND tgname = 'tablechanges_bewegungen_kopf') THEN
        CREATE TRIGGER tablechanges_bewegungen_kopf AFTER INSERT OR UPDATE OR DELETE ON bewegungen_kopf FOR EACH STATEMENT EXECUTE PROCEDURE tablechanges_zaehlen();
    END IF;
END
$$
GO!
DO $$
BEGIN
    IF NOT EXISTS (SELECT 1 FROM pg_trigger WHERE tgrelid = 'bewegungen'::regclass AND tgname = 'tablechanges_bewegungen') THEN
        CREATE TRIGGER tablechanges_bewegungen AFTER INSERT OR UPDATE OR DELETE ON bewegungen FOR EACH STATEMENT EXECUTE PROCEDURE tablechanges_zaehlen();
    END IF;
END
$$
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
INSERT INTO system (key, value) VALUES ('dbversion', '%%VERSION%%') ON CONFLICT (key) DO UPDATE SET value = EXCLUDED.value
GO!
