-- Security database (modstrBDSEG): the audit log that claseRegistraSeguridad writes, one row per action.
CREATE TABLE IF NOT EXISTS SegBit (
  SegBit_Id INT AUTO_INCREMENT PRIMARY KEY,
  SegBit_Fec DATETIME NOT NULL,
  SegBit_Usr VARCHAR(20),
  SegBit_Nom VARCHAR(60),
  SegBit_Tip VARCHAR(1),
  SegBit_Act VARCHAR(200)
);
