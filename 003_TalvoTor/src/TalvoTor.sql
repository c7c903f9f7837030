-- The editor's SQLite database (TalvoTor.db, RecordBuffers.DatabaseFile) in its plainest form.
-- records: stored record values that RecordBuffers.ReadValue reads back, one row per table,
-- record and keys. item_lists: the entries of the lists that FillList, LoadItemList and
-- FillPeriodList fill, under their key (band category, award type, period).
CREATE TABLE records (tbl INTEGER, id INTEGER, key1 INTEGER, key2 INTEGER, key3 INTEGER, key4 INTEGER,
    xall INTEGER, xva INTEGER, ydue INTEGER);
CREATE TABLE item_lists (list_key TEXT, item TEXT);
