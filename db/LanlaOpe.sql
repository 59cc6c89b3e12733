-- Database modstrBDOpe: its tables come with the screens that use them.

-- Cities: read by position (1 name, 2 state) and through vwCiu by frmPre_ConsultaCiudades.
CREATE TABLE IF NOT EXISTS OpeCiu (
  OpeCiu_Cve VARCHAR(5) NOT NULL PRIMARY KEY,
  OpeCiu_Nom VARCHAR(60),
  OpeCiu_Edo VARCHAR(60)
);
CREATE OR REPLACE VIEW vwCiu AS
  SELECT OpeCiu_Cve AS aCve, OpeCiu_Nom AS aCiu, OpeCiu_Edo AS aEdo FROM OpeCiu;

-- Customs entries (pedimentos): read by position (0 number, 1 date, 2 customs office) and through vwPed.
CREATE TABLE IF NOT EXISTS OpePed (
  OpePed_Ped VARCHAR(30) NOT NULL PRIMARY KEY,
  OpePed_Fec DATETIME,
  OpePed_Adu VARCHAR(60)
);
CREATE OR REPLACE VIEW vwPed AS
  SELECT OpePed_Ped AS aPed, OpePed_Fec AS aFec, OpePed_Adu AS aAdu FROM OpePed;
