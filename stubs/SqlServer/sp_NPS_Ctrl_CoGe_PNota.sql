-- Stand-in of the ledger check: entries whose debits and credits differ, then rows on accounts missing from the chart.
CREATE TEMP TABLE Parametri (Esercizio INTEGER, TP_Comm INTEGER, TP_Istit INTEGER, TP_Prev INTEGER, TP_ExtraC INTEGER,
    Escludi_Ap_Ch INTEGER, Sedi_Flag INTEGER, Sedi_Sede VARCHAR(10), Includi_Att INTEGER, Includi_Pas INTEGER,
    Includi_Cos INTEGER, Includi_Ric INTEGER, Includi_Ord INTEGER, Includi_Righe_NoProblemi INTEGER);
SELECT * FROM (
    SELECT n.IDPNota, n.CodiceSede, n.DataReg, n.Descrizione, SUM(r.Dare) AS Dare, SUM(r.Avere) AS Avere,
        CASE WHEN SUM(r.Dare) <> SUM(r.Avere) THEN 'Registrazione non quadrata' END AS Avviso
    FROM PNota n JOIN PNotaRighe r ON r.IDPNota = n.IDPNota
    WHERE n.IDPNota IN (SELECT IDPNota FROM RigheControllate) GROUP BY n.IDPNota)
WHERE Avviso IS NOT NULL OR (SELECT Includi_Righe_NoProblemi FROM Parametri) = 1
ORDER BY IDPNota;
SELECT * FROM (
    SELECT r.IDPNota, r.CodiceSede, r.DataReg, r.Riga, r.Conto,
        CASE WHEN c.Conto IS NULL THEN 'Conto assente dal piano dei conti' END AS Avviso
    FROM RigheControllate r LEFT JOIN PianoDeiConti c ON c.Conto = r.Conto)
WHERE Avviso IS NOT NULL OR (SELECT Includi_Righe_NoProblemi FROM Parametri) = 1
ORDER BY IDPNota, Riga;
