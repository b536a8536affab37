-- Sample database of the SQL Server stand-in (SQLite dialect): the tables that part 1 reads and the
-- journal that the three check procedures read.
CREATE TABLE AziendaAnagrafica (RagSoc VARCHAR(100), DefTipoMov BOOLEAN);
INSERT INTO AziendaAnagrafica VALUES ('Fondazione Alte Tor', 1);

CREATE TABLE AziendaEsercIva (DataInizioEs DATETIME, DataFineEs DATETIME);
INSERT INTO AziendaEsercIva VALUES ('2025-01-01 00:00:00', '2025-12-31 00:00:00');
INSERT INTO AziendaEsercIva VALUES ('2026-01-01 00:00:00', '2026-12-31 00:00:00');

CREATE TABLE ULAnagrafica (Codice VARCHAR(10), RagSoc VARCHAR(100), Principale BOOLEAN);
INSERT INTO ULAnagrafica VALUES ('PRINC', 'Sede principale', 1);
INSERT INTO ULAnagrafica VALUES ('NORD', 'Sede Nord', 0);
INSERT INTO ULAnagrafica VALUES ('SUD', 'Sede Sud', 0);

-- TipoConto: A attività, P passività, C costi, R ricavi, O conti d'ordine.
CREATE TABLE PianoDeiConti (Conto VARCHAR(10), Descrizione VARCHAR(100), TipoConto VARCHAR(1),
    RichiedePRG BOOLEAN, RichiedeCDC BOOLEAN, RichiedeCOMM BOOLEAN);
INSERT INTO PianoDeiConti VALUES ('01.01', 'Cassa', 'A', 1, 0, 0);
INSERT INTO PianoDeiConti VALUES ('02.01', 'Fornitori', 'P', 1, 0, 0);
INSERT INTO PianoDeiConti VALUES ('03.01', 'Acquisti', 'C', 1, 1, 1);
INSERT INTO PianoDeiConti VALUES ('04.01', 'Vendite', 'R', 1, 1, 1);
INSERT INTO PianoDeiConti VALUES ('05.01', 'Impegni', 'O', 0, 0, 0);

-- TipoMov: C commerciale, I istituzionale, P previsionale, E extracontabile.
CREATE TABLE PNota (IDPNota INTEGER, CodiceSede VARCHAR(10), DataReg DATETIME, Esercizio INTEGER,
    TipoMov VARCHAR(1), AperturaChiusura BOOLEAN, Descrizione VARCHAR(100));
INSERT INTO PNota VALUES (1001, 'PRINC', '2026-02-10 00:00:00', 2026, 'I', 0, 'Acquisto materiale');
INSERT INTO PNota VALUES (1002, 'PRINC', '2026-03-05 00:00:00', 2026, 'I', 0, 'Incasso');
INSERT INTO PNota VALUES (1003, 'NORD', '2026-04-01 00:00:00', 2026, 'I', 0, 'Incasso sede Nord');
INSERT INTO PNota VALUES (1004, 'PRINC', '2026-01-01 00:00:00', 2026, 'I', 1, 'Apertura conti');
INSERT INTO PNota VALUES (1005, 'PRINC', '2026-05-01 00:00:00', 2026, 'C', 0, 'Pagamento fornitore');
INSERT INTO PNota VALUES (1006, 'SUD', '2025-06-01 00:00:00', 2025, 'I', 0, 'Giroconto');

CREATE TABLE PNotaRighe (IDPNota INTEGER, Riga INTEGER, Conto VARCHAR(10), TipoConto VARCHAR(1),
    Dare DOUBLE, Avere DOUBLE, Progetto VARCHAR(10), CdC VARCHAR(10), Commessa VARCHAR(10));
INSERT INTO PNotaRighe VALUES (1001, 1, '03.01', 'C', 100, 0, NULL, NULL, NULL);
INSERT INTO PNotaRighe VALUES (1001, 2, '02.01', 'P', 0, 100, NULL, NULL, NULL);
INSERT INTO PNotaRighe VALUES (1002, 1, '01.01', 'A', 50, 0, 'PRG1', NULL, NULL);
INSERT INTO PNotaRighe VALUES (1002, 2, '04.01', 'R', 0, 50, 'PRG1', NULL, NULL);
INSERT INTO PNotaRighe VALUES (1003, 1, '01.01', 'A', 80, 0, NULL, NULL, NULL);
INSERT INTO PNotaRighe VALUES (1003, 2, '04.01', 'R', 0, 70, 'PRG1', 'CDC1', 'C1');
INSERT INTO PNotaRighe VALUES (1004, 1, '01.01', 'A', 10, 0, NULL, NULL, NULL);
INSERT INTO PNotaRighe VALUES (1004, 2, '02.01', 'P', 0, 10, NULL, NULL, NULL);
INSERT INTO PNotaRighe VALUES (1005, 1, '02.01', 'P', 20, 0, NULL, NULL, NULL);
INSERT INTO PNotaRighe VALUES (1005, 2, '01.01', 'A', 0, 20, NULL, NULL, NULL);
INSERT INTO PNotaRighe VALUES (1006, 1, '01.01', 'A', 30, 0, NULL, NULL, NULL);
INSERT INTO PNotaRighe VALUES (1006, 2, '99.99', 'P', 0, 30, NULL, NULL, NULL);

-- Allocation of a journal row over projects (PRG), cost centres (CDC) and contracts (COMM).
CREATE TABLE PNotaRipartizione (IDPNota INTEGER, Riga INTEGER, Dimensione VARCHAR(4), Codice VARCHAR(10), Percentuale DOUBLE);
INSERT INTO PNotaRipartizione VALUES (1002, 1, 'PRG', 'PRG1', 60);
INSERT INTO PNotaRipartizione VALUES (1002, 1, 'PRG', 'PRG2', 30);
INSERT INTO PNotaRipartizione VALUES (1002, 2, 'PRG', 'PRG1', 100);
INSERT INTO PNotaRipartizione VALUES (1001, 1, 'CDC', 'CDC1', 50);
INSERT INTO PNotaRipartizione VALUES (1003, 2, 'COMM', 'C1', 100);

-- The journal rows chosen by the filters that every procedure takes, read from the Parametri table
-- of the procedure that runs.
CREATE TEMP VIEW RigheControllate AS
SELECT n.IDPNota, n.CodiceSede, n.DataReg, r.Riga, r.Conto, r.TipoConto, r.Dare, r.Avere, r.Progetto, r.CdC, r.Commessa
FROM PNota n
JOIN PNotaRighe r ON r.IDPNota = n.IDPNota
JOIN ULAnagrafica u ON u.Codice = n.CodiceSede
CROSS JOIN Parametri p
WHERE n.Esercizio = p.Esercizio
  AND ((n.TipoMov = 'C' AND p.TP_Comm = 1) OR (n.TipoMov = 'I' AND p.TP_Istit = 1)
       OR (n.TipoMov = 'P' AND p.TP_Prev = 1) OR (n.TipoMov = 'E' AND p.TP_ExtraC = 1))
  AND NOT (p.Escludi_Ap_Ch = 1 AND n.AperturaChiusura = 1)
  AND (p.Sedi_Flag = 0 OR (p.Sedi_Flag = 1 AND u.Principale = 1) OR (p.Sedi_Flag = 2 AND u.Principale = 0)
       OR (p.Sedi_Flag = 3 AND n.CodiceSede = p.Sedi_Sede))
  AND ((r.TipoConto = 'A' AND p.Includi_Att = 1) OR (r.TipoConto = 'P' AND p.Includi_Pas = 1)
       OR (r.TipoConto = 'C' AND p.Includi_Cos = 1) OR (r.TipoConto = 'R' AND p.Includi_Ric = 1)
       OR (r.TipoConto = 'O' AND p.Includi_Ord = 1));
