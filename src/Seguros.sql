-- The payroll tables that the program reads and writes, for SQLite. Dates are DATETIME
-- holding 'yyyy-MM-dd HH:mm:ss' text; quantities, amounts and rates are DECIMAL.
CREATE TABLE MovManua (NFunc TEXT, CdAlt TEXT, DtAlt DATETIME, DtRef DATETIME, Qtd DECIMAL, ValUnit DECIMAL);
CREATE TABLE Mensagens (Ano INTEGER, Mes INTEGER, NFunc TEXT, Texto TEXT);
CREATE TABLE Func1 (NFunc TEXT, Nome TEXT, NSegSoc TEXT, CDSegSoc TEXT);
CREATE TABLE SegSoc (Cod TEXT, TxBen DECIMAL, TxContr DECIMAL);
CREATE TABLE Mov (Ano INTEGER, Mes INTEGER, NFunc TEXT, CDAlt TEXT, ValBase DECIMAL);
