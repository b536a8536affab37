-- Stand-in of the allocation check: one result set each for projects, cost centres and contracts,
-- with the rows whose allocation does not add up to 100%.
CREATE TEMP TABLE Parametri (Esercizio INTEGER, TP_Comm INTEGER, TP_Istit INTEGER, TP_Prev INTEGER, TP_ExtraC INTEGER,
    Escludi_Ap_Ch INTEGER, Sedi_Flag INTEGER, Sedi_Sede VARCHAR(10), Includi_PRG INTEGER, Includi_CDC INTEGER,
    Includi_COMM INTEGER, Includi_Att INTEGER, Includi_Pas INTEGER, Includi_Cos INTEGER, Includi_Ric INTEGER,
    Includi_Ord INTEGER, Includi_Righe_NoProblemi INTEGER);
SELECT * FROM (
    SELECT r.IDPNota, r.CodiceSede, r.DataReg, r.Riga, r.Conto, 'Progetti' AS Analisi, SUM(a.Percentuale) AS Totale,
        CASE WHEN SUM(a.Percentuale) <> 100 THEN 'Ripartizione non al 100%' END AS Avviso
    FROM RigheControllate r JOIN PNotaRipartizione a ON a.IDPNota = r.IDPNota AND a.Riga = r.Riga AND a.Dimensione = 'PRG'
    CROSS JOIN Parametri p WHERE p.Includi_PRG = 1 GROUP BY r.IDPNota, r.Riga)
WHERE Avviso IS NOT NULL OR (SELECT Includi_Righe_NoProblemi FROM Parametri) = 1
ORDER BY IDPNota, Riga;
SELECT * FROM (
    SELECT r.IDPNota, r.CodiceSede, r.DataReg, r.Riga, r.Conto, 'Centri di costo' AS Analisi, SUM(a.Percentuale) AS Totale,
        CASE WHEN SUM(a.Percentuale) <> 100 THEN 'Ripartizione non al 100%' END AS Avviso
    FROM RigheControllate r JOIN PNotaRipartizione a ON a.IDPNota = r.IDPNota AND a.Riga = r.Riga AND a.Dimensione = 'CDC'
    CROSS JOIN Parametri p WHERE p.Includi_CDC = 1 GROUP BY r.IDPNota, r.Riga)
WHERE Avviso IS NOT NULL OR (SELECT Includi_Righe_NoProblemi FROM Parametri) = 1
ORDER BY IDPNota, Riga;
SELECT * FROM (
    SELECT r.IDPNota, r.CodiceSede, r.DataReg, r.Riga, r.Conto, 'Commesse' AS Analisi, SUM(a.Percentuale) AS Totale,
        CASE WHEN SUM(a.Percentuale) <> 100 THEN 'Ripartizione non al 100%' END AS Avviso
    FROM RigheControllate r JOIN PNotaRipartizione a ON a.IDPNota = r.IDPNota AND a.Riga = r.Riga AND a.Dimensione = 'COMM'
    CROSS JOIN Parametri p WHERE p.Includi_COMM = 1 GROUP BY r.IDPNota, r.Riga)
WHERE Avviso IS NOT NULL OR (SELECT Includi_Righe_NoProblemi FROM Parametri) = 1
ORDER BY IDPNota, Riga;
