-- Globals.mdb: the shared settings, as SQLite schema text (the build makes the file from it).
CREATE TABLE SystemSettings (Edition TEXT);   -- no row or 'HM' = Home; any other text = Professional
