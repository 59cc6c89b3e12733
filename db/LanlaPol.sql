-- Database modstrBDPol: its tables come with the screens that use them.

-- Serial numbers (series) of items: 5 customs entry number, 6 its date. Sta '0' still available.
CREATE TABLE IF NOT EXISTS PolSerie (
  PolSerie_Cve VARCHAR(30) NOT NULL PRIMARY KEY,
  PolSerie_Ins VARCHAR(6), PolSerie_Alm VARCHAR(3), PolSerie_Sta VARCHAR(1) DEFAULT '0', PolSerie_Doc VARCHAR(10),
  PolSerie_Ped VARCHAR(30), PolSerie_FecPed DATETIME, PolSerie_Adu VARCHAR(60)
);
