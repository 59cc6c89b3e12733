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

-- Clients: every column is read as text; by position 1 RFC, 2 name, 3 address, 4 colonia, 5 city,
-- 6 postal code, 7 phone, 10 folio, 11 CURP, 16/17 account and name, 18/19 dollar account and name, 24 zone.
CREATE TABLE IF NOT EXISTS OpeCli (
  OpeCli_Cve VARCHAR(5) NOT NULL PRIMARY KEY,
  OpeCli_Rfc VARCHAR(13), OpeCli_Nom VARCHAR(80), OpeCli_Dom VARCHAR(80), OpeCli_Col VARCHAR(60),
  OpeCli_Ciu VARCHAR(5), OpeCli_Cp VARCHAR(5), OpeCli_Tel VARCHAR(30), OpeCli_Fax VARCHAR(30), OpeCli_Mail VARCHAR(60),
  OpeCli_Fol VARCHAR(10), OpeCli_Curp VARCHAR(18), OpeCli_Con VARCHAR(60), OpeCli_Dia VARCHAR(5), OpeCli_Lim VARCHAR(15),
  OpeCli_Gpo VARCHAR(3), OpeCli_Cta VARCHAR(19), OpeCli_NomCta VARCHAR(80), OpeCli_Cta2 VARCHAR(19), OpeCli_NomCta2 VARCHAR(80),
  OpeCli_Sel VARCHAR(100), OpeCli_Obs VARCHAR(250), OpeCli_Ext1 VARCHAR(30), OpeCli_Ext2 VARCHAR(30), OpeCli_Zon VARCHAR(3)
);

-- Agents (4-digit key; 1 name).
CREATE TABLE IF NOT EXISTS OpeAge (
  OpeAge_Cve VARCHAR(4) NOT NULL PRIMARY KEY,
  OpeAge_Nom VARCHAR(60)
);

-- Warehouses (3-digit key; 1 name, 2 account, 3 account name).
CREATE TABLE IF NOT EXISTS OpeAlm (
  OpeAlm_Clave VARCHAR(3) NOT NULL PRIMARY KEY,
  OpeAlm_Nom VARCHAR(60), OpeAlm_Cta VARCHAR(19), OpeAlm_NomCta VARCHAR(80)
);

-- IVA tables (1-character key; 1 rate in percent).
CREATE TABLE IF NOT EXISTS OpeIva (
  OpeIva_Clave VARCHAR(1) NOT NULL PRIMARY KEY,
  OpeIva_Por DECIMAL(9,4) NOT NULL DEFAULT 0,
  OpeIva_Des VARCHAR(40)
);

-- Groups of items and clients (3-digit key; 1 description).
CREATE TABLE IF NOT EXISTS OpeGpo (
  OpeGpo_Clave VARCHAR(3) NOT NULL PRIMARY KEY,
  OpeGpo_Des VARCHAR(60)
);

-- Items: key = type character + 5 digits. 53 columns in the order of frmPre_AltaInsMp's INSERT.
CREATE TABLE IF NOT EXISTS OpeIns (
  OpeIns_Cve VARCHAR(6) NOT NULL PRIMARY KEY,
  OpeIns_Des VARCHAR(80), OpeIns_Uco VARCHAR(8), OpeIns_Uco2 VARCHAR(8),
  OpeIns_Pco DECIMAL(18,4) DEFAULT 0, OpeIns_Pan DECIMAL(18,4) DEFAULT 0, OpeIns_Fco DECIMAL(18,4) DEFAULT 1,
  OpeIns_Fec DATETIME, OpeIns_Tip VARCHAR(2), OpeIns_Img VARCHAR(100), OpeIns_Prv VARCHAR(20), OpeIns_Upc VARCHAR(20),
  OpeIns_Gpo VARCHAR(3), OpeIns_Sel VARCHAR(100), OpeIns_Iva VARCHAR(1), OpeIns_X15 VARCHAR(10), OpeIns_X16 VARCHAR(10),
  OpeIns_Min DECIMAL(18,4) DEFAULT 0, OpeIns_Max DECIMAL(18,4) DEFAULT 0,
  OpeIns_Pve DECIMAL(18,4) DEFAULT 0, OpeIns_Pre DECIMAL(18,4) DEFAULT 0, OpeIns_Pes DECIMAL(18,4) DEFAULT 0,
  OpeIns_X22 DECIMAL(18,4) DEFAULT 0, OpeIns_X23 DECIMAL(18,4) DEFAULT 0,
  OpeIns_Pov DECIMAL(18,4) DEFAULT 0, OpeIns_Por DECIMAL(18,4) DEFAULT 0, OpeIns_Poe DECIMAL(18,4) DEFAULT 0,
  OpeIns_X27 DECIMAL(18,4) DEFAULT 0, OpeIns_X28 DECIMAL(18,4) DEFAULT 0, OpeIns_X29 VARCHAR(50),
  OpeIns_Cd0 DECIMAL(18,4) DEFAULT 0, OpeIns_Pd1 DECIMAL(18,4) DEFAULT 0, OpeIns_Pd2 DECIMAL(18,4) DEFAULT 0,
  OpeIns_Pd3 DECIMAL(18,4) DEFAULT 0, OpeIns_X34 DECIMAL(18,4) DEFAULT 0, OpeIns_X35 DECIMAL(18,4) DEFAULT 0,
  OpeIns_Tca DECIMAL(18,4) DEFAULT 1, OpeIns_Emp DECIMAL(18,4) DEFAULT 1, OpeIns_Uem VARCHAR(8),
  OpeIns_Aci VARCHAR(100), OpeIns_Acc VARCHAR(100), OpeIns_CtaCntCom VARCHAR(19), OpeIns_CtaCntVta VARCHAR(19),
  OpeIns_Fam VARCHAR(10), OpeIns_Iesp VARCHAR(2),
  OpeIns_PorCms1 DECIMAL(18,4) DEFAULT 0, OpeIns_PorCms2 DECIMAL(18,4) DEFAULT 0, OpeIns_PorCms3 DECIMAL(18,4) DEFAULT 0,
  OpeIns_CatSat VARCHAR(8), OpeIns_UniSat VARCHAR(3), OpeIns_CveSatDes VARCHAR(250), OpeIns_UniSatDes VARCHAR(250),
  OpeIns_CtaPredial VARCHAR(12)
);

-- Quote headers. Column 0 is an identity that an INSERT without a column list skips; the 23 values of
-- frmPre_Presupuesto's INSERT follow in order. Sfa '1' means still to invoice.
CREATE TABLE IF NOT EXISTS OpePre (
  OpePre_Id INT AUTO_INCREMENT PRIMARY KEY,
  OpePre_Cve VARCHAR(10) NOT NULL UNIQUE, OpePre_Num VARCHAR(5), OpePre_Fec DATETIME,
  OpePre_Tca DECIMAL(18,4), OpePre_Piv DECIMAL(18,4), OpePre_Iva DECIMAL(18,4), OpePre_Mon VARCHAR(1), OpePre_Tiv VARCHAR(1),
  OpePre_Sta VARCHAR(1), OpePre_Hoj VARCHAR(9), OpePre_Ord VARCHAR(20), OpePre_Age VARCHAR(4), OpePre_Cc VARCHAR(1),
  OpePre_Sfa VARCHAR(1), OpePre_X15 VARCHAR(1), OpePre_FecReg DATETIME, OpePre_X17 DECIMAL(18,4), OpePre_X18 DECIMAL(18,4),
  OpePre_DesEsp VARCHAR(250), OpePre_DesLey VARCHAR(250), OpePre_FecEnt DATETIME, OpePre_HorEnt VARCHAR(10), OpePre_Ant DECIMAL(18,4)
);

-- Quote lines: Con is the identity, Sur the quantity supplied.
CREATE TABLE IF NOT EXISTS OpeMpr (
  OpeMpr_Con INT AUTO_INCREMENT PRIMARY KEY,
  OpeMpr_Cve VARCHAR(10) NOT NULL, OpeMpr_Ins VARCHAR(6), OpeMpr_Can DECIMAL(18,4), OpeMpr_Uni DECIMAL(18,4),
  OpeMpr_Sur DECIMAL(18,4), OpeMpr_Iva DECIMAL(18,4), OpeMpr_Txt VARCHAR(250),
  KEY (OpeMpr_Cve)
);

CREATE OR REPLACE VIEW vwMpr AS
  SELECT m.OpeMpr_Cve AS aCve, m.OpeMpr_Con AS aCon, m.OpeMpr_Ins AS aIns, m.OpeMpr_Txt AS aTxt, m.OpeMpr_Can AS aCan,
         m.OpeMpr_Sur AS aSur, i.OpeIns_Uco AS aUco, m.OpeMpr_Uni AS aUni, m.OpeMpr_Can * m.OpeMpr_Uni AS aExt,
         i.OpeIns_Iva AS aTiv, m.OpeMpr_Iva AS aIva, p.OpePre_Tca AS aTca, i.OpeIns_Pco AS aCto, i.OpeIns_Des AS aDes
  FROM OpeMpr m LEFT JOIN OpeIns i ON i.OpeIns_Cve = m.OpeMpr_Ins LEFT JOIN OpePre p ON p.OpePre_Cve = m.OpeMpr_Cve;

CREATE OR REPLACE VIEW vwPre AS
  SELECT p.OpePre_Cve AS aCve, p.OpePre_Fec AS aFec, SUBSTRING(p.OpePre_Cve, 5, 6) AS aFac, p.OpePre_Num AS aNum,
         c.OpeCli_Nom AS aNom, s.aSub, p.OpePre_Iva AS aIva, s.aSub + COALESCE(p.OpePre_Iva, 0) AS aTot,
         p.OpePre_Sfa AS aSfa, p.OpePre_Age AS aAge, p.OpePre_Mon AS aMon
  FROM OpePre p LEFT JOIN OpeCli c ON c.OpeCli_Cve = p.OpePre_Num
  JOIN (SELECT p2.OpePre_Cve AS aCve, COALESCE(SUM(m.OpeMpr_Can * m.OpeMpr_Uni), 0) AS aSub
        FROM OpePre p2 LEFT JOIN OpeMpr m ON m.OpeMpr_Cve = p2.OpePre_Cve GROUP BY p2.OpePre_Cve) s ON s.aCve = p.OpePre_Cve;

-- Item types, in the order of the type list of frmPre_AltaInsMp (the index is the stored type).
CREATE TABLE IF NOT EXISTS OpeTip (
  OpeTip_Cve VARCHAR(1) NOT NULL PRIMARY KEY,
  OpeTip_Des VARCHAR(40)
);
INSERT IGNORE INTO OpeTip VALUES ('0', 'VARIOS'), ('1', 'MATERIA PRIMA'), ('2', 'MANO DE OBRA'), ('3', 'EQUIPO'), ('4', 'PRODUCTOS');
CREATE OR REPLACE VIEW vwTipos AS SELECT OpeTip_Cve AS aCve, OpeTip_Des AS ades FROM OpeTip ORDER BY OpeTip_Cve;

-- Selections (3-digit key = its position in OpeIns_Sel) and the income / purchase policy groups.
CREATE TABLE IF NOT EXISTS OpeSel (OpeSel_Clave VARCHAR(3) NOT NULL PRIMARY KEY, OpeSel_Des VARCHAR(60));
CREATE OR REPLACE VIEW vwSel AS SELECT OpeSel_Clave AS aCve, OpeSel_Des AS aDes FROM OpeSel;
CREATE TABLE IF NOT EXISTS OpeAci (OpeAci_Clave VARCHAR(3) NOT NULL PRIMARY KEY, OpeAci_Des VARCHAR(60));
CREATE TABLE IF NOT EXISTS OpeAcc (OpeAcc_Clave VARCHAR(3) NOT NULL PRIMARY KEY, OpeAcc_Des VARCHAR(60));

-- Special tax (IEPS) tables and the SAT product and unit catalogues.
CREATE TABLE IF NOT EXISTS OpeIesp (OpeIesp_Cve VARCHAR(2) NOT NULL PRIMARY KEY, OpeIesp_Por DECIMAL(9,4) NOT NULL DEFAULT 0, OpeIesp_Des VARCHAR(40));
CREATE TABLE IF NOT EXISTS OpeCatSat (OpeCatSat_Cve VARCHAR(8) NOT NULL PRIMARY KEY, OpeCatSat_Des VARCHAR(250));
CREATE TABLE IF NOT EXISTS OpeUniSat (OpeUniSat_Cve VARCHAR(3) NOT NULL PRIMARY KEY, OpeUniSat_Des VARCHAR(250));

-- Per item and warehouse (1-100): physical counts (OpeIfi, 26 columns) and costs (OpeCif, 16 columns);
-- the key is warehouse + item, the item stands at position 15.
CREATE TABLE IF NOT EXISTS OpeIfi (
  OpeIfi_Cve VARCHAR(9) NOT NULL PRIMARY KEY,
  OpeIfi_X1 DECIMAL(18,4), OpeIfi_X2 DECIMAL(18,4), OpeIfi_X3 DECIMAL(18,4), OpeIfi_X4 DECIMAL(18,4), OpeIfi_X5 DECIMAL(18,4),
  OpeIfi_X6 DECIMAL(18,4), OpeIfi_X7 DECIMAL(18,4), OpeIfi_X8 DECIMAL(18,4), OpeIfi_X9 DECIMAL(18,4), OpeIfi_X10 DECIMAL(18,4),
  OpeIfi_X11 DECIMAL(18,4), OpeIfi_X12 DECIMAL(18,4), OpeIfi_Ini DECIMAL(18,4), OpeIfi_Alm VARCHAR(3), OpeIfi_Ins VARCHAR(6),
  OpeIfi_X16 DECIMAL(18,4), OpeIfi_X17 DECIMAL(18,4), OpeIfi_X18 DECIMAL(18,4), OpeIfi_X19 DECIMAL(18,4), OpeIfi_X20 DECIMAL(18,4),
  OpeIfi_X21 DECIMAL(18,4), OpeIfi_X22 DECIMAL(18,4), OpeIfi_X23 DECIMAL(18,4), OpeIfi_X24 DECIMAL(18,4), OpeIfi_X25 DECIMAL(18,4),
  KEY (OpeIfi_Ins)
);
CREATE TABLE IF NOT EXISTS OpeCif (
  OpeCif_Cve VARCHAR(9) NOT NULL PRIMARY KEY,
  OpeCif_X1 DECIMAL(18,4), OpeCif_X2 DECIMAL(18,4), OpeCif_X3 DECIMAL(18,4), OpeCif_X4 DECIMAL(18,4), OpeCif_X5 DECIMAL(18,4),
  OpeCif_X6 DECIMAL(18,4), OpeCif_X7 DECIMAL(18,4), OpeCif_X8 DECIMAL(18,4), OpeCif_X9 DECIMAL(18,4), OpeCif_X10 DECIMAL(18,4),
  OpeCif_X11 DECIMAL(18,4), OpeCif_X12 DECIMAL(18,4), OpeCif_X13 DECIMAL(18,4), OpeCif_Alm VARCHAR(3), OpeCif_Ins VARCHAR(6),
  KEY (OpeCif_Ins)
);
CREATE OR REPLACE VIEW vwIfi2 AS SELECT OpeIfi_Cve AS aCve, OpeIfi_Ins AS aIns, OpeIfi_Alm AS aAlm, OpeIfi_Ini AS Ini FROM OpeIfi;

-- Members of a product group (agrupación) with their quantities.
CREATE TABLE IF NOT EXISTS OpeStk (
  OpeStk_Con INT AUTO_INCREMENT PRIMARY KEY,
  OpeStk_Gpo VARCHAR(3) NOT NULL, OpeStk_Ins VARCHAR(6) NOT NULL, OpeStk_Can DECIMAL(18,4)
);
CREATE OR REPLACE VIEW vwStk AS SELECT OpeStk_Gpo AS aGpo, OpeStk_Ins AS aIns, OpeStk_Can AS aCan FROM OpeStk;

-- Stock movements: entries C, E, N, R, I, G; exits F, S, D, T, V, M, K, P.
CREATE TABLE IF NOT EXISTS OpeMov (
  OpeMov_Con INT AUTO_INCREMENT PRIMARY KEY,
  OpeMov_Ins VARCHAR(6), OpeMov_Tip VARCHAR(1), OpeMov_Alm VARCHAR(3), OpeMov_Can DECIMAL(18,4), OpeMov_Fec DATETIME,
  OpeMov_Num VARCHAR(5), OpeMov_Fac VARCHAR(10)
);
CREATE OR REPLACE VIEW vwMov AS
  SELECT OpeMov_Ins AS aIns, OpeMov_Tip AS aTip, OpeMov_Alm AS aAlo, OpeMov_Can AS aCan, OpeMov_Fec AS aFec,
         OpeMov_Num AS aNum, OpeMov_Fac AS aFac FROM OpeMov;

-- Document lines (invoices and notes); an item with lines cannot be deleted.
CREATE TABLE IF NOT EXISTS OpeCdx (
  OpeCdx_Con INT AUTO_INCREMENT PRIMARY KEY,
  OpeCdx_Cve VARCHAR(10) NOT NULL, OpeCdx_Ins VARCHAR(6), OpeCdx_Can DECIMAL(18,4), OpeCdx_Uni DECIMAL(18,4),
  OpeCdx_Iva DECIMAL(18,4), OpeCdx_Txt VARCHAR(250)
);

-- Zones: 1 description, 2/3 account and name, 4 IVA table.
CREATE TABLE IF NOT EXISTS OpeZon (
  OpeZon_Cve VARCHAR(3) NOT NULL PRIMARY KEY,
  OpeZon_Des VARCHAR(60), OpeZon_Cta VARCHAR(19), OpeZon_NomCta VARCHAR(80), OpeZon_Iva VARCHAR(1)
);

-- Folio counters; row '0001' holds the last quote folio (column 12) and the last draft folio (13).
CREATE TABLE IF NOT EXISTS OpeFol (
  OpeFol_Cve VARCHAR(4) NOT NULL PRIMARY KEY,
  OpeFol_F1 INT DEFAULT 0, OpeFol_F2 INT DEFAULT 0, OpeFol_F3 INT DEFAULT 0, OpeFol_F4 INT DEFAULT 0, OpeFol_F5 INT DEFAULT 0,
  OpeFol_F6 INT DEFAULT 0, OpeFol_F7 INT DEFAULT 0, OpeFol_F8 INT DEFAULT 0, OpeFol_F9 INT DEFAULT 0, OpeFol_F10 INT DEFAULT 0,
  OpeFol_F11 INT DEFAULT 0, OpeFol_Pre INT DEFAULT 0, OpeFol_Imp INT DEFAULT 0
);
INSERT IGNORE INTO OpeFol (OpeFol_Cve) VALUES ('0001');

-- Next quote folio and next draft folio: advance the counter and return it.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_FolioPre()
BEGIN
  UPDATE OpeFol SET OpeFol_Pre = OpeFol_Pre + 1 WHERE OpeFol_Cve = '0001';
  SELECT OpeFol_Pre FROM OpeFol WHERE OpeFol_Cve = '0001';
END //
CREATE OR REPLACE PROCEDURE sp_FolioImp()
BEGIN
  UPDATE OpeFol SET OpeFol_Imp = OpeFol_Imp + 1 WHERE OpeFol_Cve = '0001';
  SELECT OpeFol_Imp FROM OpeFol WHERE OpeFol_Cve = '0001';
END //
DELIMITER ;

-- The comment line's item (modComent): its text is typed over the description.
INSERT IGNORE INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Iva) VALUES ('099999', 'COMENTARIO', '', '1');

-- The installation charge's item, which frmPre_Presupuesto2 adds by this key.
INSERT IGNORE INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Iva, OpeIns_Gpo) VALUES ('100407', 'INSTALACION DE EQUIPO', 'PZA', '1', '000');

-- Documents (invoices F, sales notes K) written by the invoicing program: 2 type, 3 client, 4 number,
-- 5 client name, 6 warehouse, 8 date, 10 exchange rate, 12 IVA %, 13 IVA amount, 14 currency ("0"
-- pesos), 15-17 customs entry, date and office, 18 IVA table, 19 accounting policy.
CREATE TABLE IF NOT EXISTS OpeDoc (
  OpeDoc_Cve VARCHAR(10) NOT NULL PRIMARY KEY,
  OpeDoc_Con INT DEFAULT 0, OpeDoc_Tip VARCHAR(1), OpeDoc_Num VARCHAR(5), OpeDoc_Fac VARCHAR(10), OpeDoc_Nom VARCHAR(80),
  OpeDoc_Alm VARCHAR(3), OpeDoc_Age VARCHAR(4), OpeDoc_Fec DATETIME, OpeDoc_Cc VARCHAR(1), OpeDoc_Tca DECIMAL(18,4) DEFAULT 1,
  OpeDoc_Sub DECIMAL(18,4) DEFAULT 0, OpeDoc_Piv DECIMAL(18,4) DEFAULT 0, OpeDoc_Iva DECIMAL(18,4) DEFAULT 0, OpeDoc_Mon VARCHAR(1) DEFAULT '0',
  OpeDoc_Ped VARCHAR(30), OpeDoc_FecPed DATETIME, OpeDoc_Adu VARCHAR(60), OpeDoc_Tiv VARCHAR(1), OpeDoc_Pol VARCHAR(10)
);

-- One row per document, with its client, agent and amounts.
CREATE OR REPLACE VIEW vwDoc AS
  SELECT d.OpeDoc_Cve AS aCve, d.OpeDoc_Tip AS aTip, d.OpeDoc_Num AS aNum, d.OpeDoc_Fac AS aFac, d.OpeDoc_Nom AS aNom,
         d.OpeDoc_Fec AS aFec, d.OpeDoc_Alm AS aAlm, d.OpeDoc_Age AS aAge, a.OpeAge_Nom AS aNag,
         (SELECT COALESCE(SUM(x.OpeCdx_Can * x.OpeCdx_Uni), 0) FROM OpeCdx x WHERE x.OpeCdx_Cve = d.OpeDoc_Cve) AS aSub,
         d.OpeDoc_Iva AS aIva,
         (SELECT COALESCE(SUM(x.OpeCdx_Can * x.OpeCdx_Uni), 0) FROM OpeCdx x WHERE x.OpeCdx_Cve = d.OpeDoc_Cve) + d.OpeDoc_Iva AS aTot,
         c.OpeCli_Sel AS aSel, c.OpeCli_Gpo AS aGpo
  FROM OpeDoc d LEFT JOIN OpeCli c ON c.OpeCli_Cve = d.OpeDoc_Num LEFT JOIN OpeAge a ON a.OpeAge_Cve = d.OpeDoc_Age;

-- Document lines (movements) with their document and item: also the stock movements by item.
CREATE OR REPLACE VIEW vwMov AS
  SELECT x.OpeCdx_Cve AS aCve, x.OpeCdx_Con AS aCon, x.OpeCdx_Ins AS aIns, i.OpeIns_Des AS aDes, x.OpeCdx_Txt AS aTxt,
         x.OpeCdx_Can AS aCan, i.OpeIns_Uco AS aUco, x.OpeCdx_Uni AS aUni, x.OpeCdx_Can * x.OpeCdx_Uni AS aExt,
         i.OpeIns_Iva AS aTiv, x.OpeCdx_Iva AS aIva, d.OpeDoc_Tca AS aTca, i.OpeIns_Pco AS aCto, d.OpeDoc_Tip AS aTip,
         d.OpeDoc_Alm AS aAlo, d.OpeDoc_Fec AS aFec, d.OpeDoc_Num AS aNum, d.OpeDoc_Fac AS aFac, d.OpeDoc_Nom AS aNom,
         c.OpeCli_Sel AS aSel, i.OpeIns_Gpo AS aGpo
  FROM OpeCdx x JOIN OpeDoc d ON d.OpeDoc_Cve = x.OpeCdx_Cve LEFT JOIN OpeIns i ON i.OpeIns_Cve = x.OpeCdx_Ins
  LEFT JOIN OpeCli c ON c.OpeCli_Cve = d.OpeDoc_Num;

-- Documents with their client (the detailed reports by client and agent of frmPre_ConsultarFacturas).
CREATE OR REPLACE VIEW vwDocCli AS SELECT * FROM vwDoc;

-- Report procedures of frmPre_ConsultarFacturas: dates 'yyyyMMdd' from and to, the two document
-- types (F invoice, K sales note; NULL when one is not wanted) and, for the *3/*4 forms, a group.
-- Summaries by client, date, document, item, client and item, group, item type, IVA table and agent.
CREATE OR REPLACE PROCEDURE sp_ComPrvRes(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aNum, aNom, SUM(aSub) AS aSub, SUM(aIva) AS aIva, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aNum, aNom ORDER BY aNum;
CREATE OR REPLACE PROCEDURE sp_ComPrvRes2(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aNum, aNom, SUM(aSub) AS aSub, SUM(aIva) AS aIva, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aNum, aNom ORDER BY aNom;
CREATE OR REPLACE PROCEDURE sp_FacCliRes3(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1), IN pG VARCHAR(3)) SELECT aNum, aNom, SUM(aSub) AS aSub, SUM(aIva) AS aIva, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) AND aGpo = pG GROUP BY aNum, aNom ORDER BY aNum;
CREATE OR REPLACE PROCEDURE sp_FacCliRes4(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1), IN pG VARCHAR(3)) SELECT aNum, aNom, SUM(aSub) AS aSub, SUM(aIva) AS aIva, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) AND aGpo = pG GROUP BY aNum, aNom ORDER BY aNom;
CREATE OR REPLACE PROCEDURE sp_ComFecRes(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT CAST(aFec AS DATE) AS aFec, COUNT(*) AS aNum, SUM(aSub) AS aSub, SUM(aIva) AS aIva, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY CAST(aFec AS DATE) ORDER BY aFec;
CREATE OR REPLACE PROCEDURE sp_ComFacRes(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aFac, aFec, aNum, aNom, aSub, aIva, aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) ORDER BY aFac;
CREATE OR REPLACE PROCEDURE sp_ComInsRes(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aIns, aDes, SUM(aCan) AS aCan, SUM(aExt) AS aTot FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aIns, aDes ORDER BY aIns;
CREATE OR REPLACE PROCEDURE sp_ComInsRes2(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aIns, aDes, SUM(aCan) AS aCan, SUM(aExt) AS aTot FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aIns, aDes ORDER BY aDes;
CREATE OR REPLACE PROCEDURE sp_ComInsRes3(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1), IN pG VARCHAR(3)) SELECT aIns, aDes, SUM(aCan) AS aCan, SUM(aExt) AS aTot FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) AND aGpo = pG GROUP BY aIns, aDes ORDER BY aIns;
CREATE OR REPLACE PROCEDURE sp_ComInsRes4(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1), IN pG VARCHAR(3)) SELECT aIns, aDes, SUM(aCan) AS aCan, SUM(aExt) AS aTot FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) AND aGpo = pG GROUP BY aIns, aDes ORDER BY aDes;
CREATE OR REPLACE PROCEDURE sp_CliPorIns(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aNum, aNom, aIns, aDes, SUM(aCan) AS aCan, SUM(aExt) AS aTot FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aNum, aNom, aIns, aDes ORDER BY aIns, aNum;
CREATE OR REPLACE PROCEDURE sp_CliPorIns2(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aNum, aNom, aIns, aDes, SUM(aCan) AS aCan, SUM(aExt) AS aTot FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aNum, aNom, aIns, aDes ORDER BY aDes, aNom;
CREATE OR REPLACE PROCEDURE sp_CliPorIns3(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1), IN pG VARCHAR(3)) SELECT aNum, aNom, aIns, aDes, SUM(aCan) AS aCan, SUM(aExt) AS aTot FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) AND aGpo = pG GROUP BY aNum, aNom, aIns, aDes ORDER BY aIns, aNum;
CREATE OR REPLACE PROCEDURE sp_CliPorIns4(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1), IN pG VARCHAR(3)) SELECT aNum, aNom, aIns, aDes, SUM(aCan) AS aCan, SUM(aExt) AS aTot FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) AND aGpo = pG GROUP BY aNum, aNom, aIns, aDes ORDER BY aDes, aNom;
CREATE OR REPLACE PROCEDURE sp_InsPorCli(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aNum, aNom, aIns, aDes, SUM(aCan) AS aCan, SUM(aExt) AS aTot FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aNum, aNom, aIns, aDes ORDER BY aNum, aIns;
CREATE OR REPLACE PROCEDURE sp_InsPorCli2(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aNum, aNom, aIns, aDes, SUM(aCan) AS aCan, SUM(aExt) AS aTot FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aNum, aNom, aIns, aDes ORDER BY aNom, aDes;
CREATE OR REPLACE PROCEDURE sp_InsPorCli3x(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1), IN pG VARCHAR(3)) SELECT aNum, aNom, aIns, aDes, SUM(aCan) AS aCan, SUM(aExt) AS aTot FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) AND aNum IN (SELECT OpeCli_Cve FROM OpeCli WHERE OpeCli_Gpo = pG) GROUP BY aNum, aNom, aIns, aDes ORDER BY aNum, aIns;
CREATE OR REPLACE PROCEDURE sp_InsPorCli4x(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1), IN pG VARCHAR(3)) SELECT aNum, aNom, aIns, aDes, SUM(aCan) AS aCan, SUM(aExt) AS aTot FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) AND aNum IN (SELECT OpeCli_Cve FROM OpeCli WHERE OpeCli_Gpo = pG) GROUP BY aNum, aNom, aIns, aDes ORDER BY aNom, aDes;
CREATE OR REPLACE PROCEDURE sp_ComPorGpo(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT m.aGpo, g.OpeGpo_Des AS aDes, SUM(m.aCan) AS aCan, SUM(m.aExt) AS aTot FROM vwMov m LEFT JOIN OpeGpo g ON g.OpeGpo_Clave = m.aGpo WHERE CAST(m.aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND m.aTip IN (pT1, pT2) GROUP BY m.aGpo, g.OpeGpo_Des ORDER BY aGpo;
CREATE OR REPLACE PROCEDURE sp_ComPorGpo2(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT m.aGpo, g.OpeGpo_Des AS aDes, SUM(m.aCan) AS aCan, SUM(m.aExt) AS aTot FROM vwMov m LEFT JOIN OpeGpo g ON g.OpeGpo_Clave = m.aGpo WHERE CAST(m.aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND m.aTip IN (pT1, pT2) GROUP BY m.aGpo, g.OpeGpo_Des ORDER BY aDes;
CREATE OR REPLACE PROCEDURE sp_ComPorGpo3(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT m.aGpo, g.OpeGpo_Des AS aDes, SUM(m.aCan) AS aCan, SUM(m.aExt) AS aTot FROM vwMov m LEFT JOIN OpeGpo g ON g.OpeGpo_Clave = m.aGpo WHERE CAST(m.aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND m.aTip IN (pT1, pT2) GROUP BY m.aGpo, g.OpeGpo_Des ORDER BY aTot DESC;
CREATE OR REPLACE PROCEDURE sp_ComPorTip(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT LEFT(m.aIns, 1) AS aTip, t.OpeTip_Des AS aDes, SUM(m.aCan) AS aCan, SUM(m.aExt) AS aTot FROM vwMov m LEFT JOIN OpeTip t ON t.OpeTip_Cve = LEFT(m.aIns, 1) WHERE CAST(m.aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND m.aTip IN (pT1, pT2) GROUP BY LEFT(m.aIns, 1), t.OpeTip_Des ORDER BY aTip;
CREATE OR REPLACE PROCEDURE sp_ComPorTip2(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT LEFT(m.aIns, 1) AS aTip, t.OpeTip_Des AS aDes, SUM(m.aCan) AS aCan, SUM(m.aExt) AS aTot FROM vwMov m LEFT JOIN OpeTip t ON t.OpeTip_Cve = LEFT(m.aIns, 1) WHERE CAST(m.aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND m.aTip IN (pT1, pT2) GROUP BY LEFT(m.aIns, 1), t.OpeTip_Des ORDER BY aDes;
CREATE OR REPLACE PROCEDURE sp_ComPorTip3(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT LEFT(m.aIns, 1) AS aTip, t.OpeTip_Des AS aDes, SUM(m.aCan) AS aCan, SUM(m.aExt) AS aTot FROM vwMov m LEFT JOIN OpeTip t ON t.OpeTip_Cve = LEFT(m.aIns, 1) WHERE CAST(m.aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND m.aTip IN (pT1, pT2) GROUP BY LEFT(m.aIns, 1), t.OpeTip_Des ORDER BY aTot DESC;
CREATE OR REPLACE PROCEDURE sp_ComPorIva(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aTiv, SUM(aExt) AS aTot, SUM(aIva) AS aIva FROM vwMov WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aTiv ORDER BY aTiv;
CREATE OR REPLACE PROCEDURE sp_ComAgeRes(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aAge, aNag, SUM(aSub) AS aSub, SUM(aIva) AS aIva, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aAge, aNag ORDER BY aAge;
CREATE OR REPLACE PROCEDURE sp_ComAgeRes2(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aAge, aNag, SUM(aSub) AS aSub, SUM(aIva) AS aIva, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aAge, aNag ORDER BY aNag;
CREATE OR REPLACE PROCEDURE sp_ComAgeRes3(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1), IN pG VARCHAR(3)) SELECT aAge, aNag, SUM(aSub) AS aSub, SUM(aIva) AS aIva, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) AND aGpo = pG GROUP BY aAge, aNag ORDER BY aAge;
CREATE OR REPLACE PROCEDURE sp_ComAgeRes4(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1), IN pG VARCHAR(3)) SELECT aAge, aNag, SUM(aSub) AS aSub, SUM(aIva) AS aIva, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) AND aGpo = pG GROUP BY aAge, aNag ORDER BY aNag;
CREATE OR REPLACE PROCEDURE sp_CliPorAge(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aAge, aNag, aNum, aNom, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aAge, aNag, aNum, aNom ORDER BY aAge, aNum;
CREATE OR REPLACE PROCEDURE sp_CliPorAge2(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1)) SELECT aAge, aNag, aNum, aNom, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) GROUP BY aAge, aNag, aNum, aNom ORDER BY aNag, aNom;
CREATE OR REPLACE PROCEDURE sp_CliPorAge3(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1), IN pG VARCHAR(3)) SELECT aAge, aNag, aNum, aNom, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) AND aGpo = pG GROUP BY aAge, aNag, aNum, aNom ORDER BY aAge, aNum;
CREATE OR REPLACE PROCEDURE sp_CliPorAge4(IN pF1 VARCHAR(8), IN pF2 VARCHAR(8), IN pT1 VARCHAR(1), IN pT2 VARCHAR(1), IN pG VARCHAR(3)) SELECT aAge, aNag, aNum, aNom, SUM(aTot) AS aTot FROM vwDoc WHERE CAST(aFec AS DATE) BETWEEN CAST(pF1 AS DATE) AND CAST(pF2 AS DATE) AND aTip IN (pT1, pT2) AND aGpo = pG GROUP BY aAge, aNag, aNum, aNom ORDER BY aNag, aNom;
