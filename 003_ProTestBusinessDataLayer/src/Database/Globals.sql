-- Globals.mdb: the shared settings, as SQLite schema text (the build makes the file from it).
CREATE TABLE SystemSettings (Edition TEXT);   -- no row or 'HM' = Home; any other text = Professional
CREATE TABLE Ideals (AlkalinityIdeal SINGLE, CalciumIdeal SINGLE, pHIdeal SINGLE,
                     SanitiserIdeal SINGLE, StabiliserIdeal SINGLE);   -- read only by dead code
