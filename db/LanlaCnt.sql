-- Database modstrBDCnt: its tables come with the screens that use them.

-- Accounting catalogue: keys in spaced form "dddd", "dddd dddd", ... (4, 9, 14 or 19 characters).
CREATE TABLE IF NOT EXISTS CntCat (CntCat_Clave VARCHAR(19) NOT NULL PRIMARY KEY, CntCat_Des VARCHAR(80));

-- Name of an account of level 1 to 4, or nothing when it does not exist.
CREATE OR REPLACE PROCEDURE sp_NomMayor(IN pCve VARCHAR(19)) SELECT CntCat_Des FROM CntCat WHERE CntCat_Clave = pCve;
CREATE OR REPLACE PROCEDURE sp_NomSub(IN pCve VARCHAR(19)) SELECT CntCat_Des FROM CntCat WHERE CntCat_Clave = pCve;
CREATE OR REPLACE PROCEDURE sp_NomSubSub(IN pCve VARCHAR(19)) SELECT CntCat_Des FROM CntCat WHERE CntCat_Clave = pCve;
CREATE OR REPLACE PROCEDURE sp_NomSubSubSub(IN pCve VARCHAR(19)) SELECT CntCat_Des FROM CntCat WHERE CntCat_Clave = pCve;

-- Accounting parameters.
CREATE TABLE IF NOT EXISTS CntPrm (CntPrm_Cve VARCHAR(4) NOT NULL PRIMARY KEY, CntPrm_Des VARCHAR(60), CntPrm_Vec VARCHAR(200));
