-- Stand-in of the chart of accounts check: rows whose account asks for an analysed dimension that the row lacks.
CREATE TEMP TABLE Parametri (Esercizio INTEGER, TP_Comm INTEGER, TP_Istit INTEGER, TP_Prev INTEGER, TP_ExtraC INTEGER,
    Escludi_Ap_Ch INTEGER, Sedi_Flag INTEGER, Sedi_Sede VARCHAR(10), Includi_PRG INTEGER, Includi_CDC INTEGER,
    Includi_COMM INTEGER, Includi_Att INTEGER, Includi_Pas INTEGER, Includi_Cos INTEGER, Includi_Ric INTEGER,
    Includi_Ord INTEGER, Includi_Righe_NoProblemi INTEGER);
SELECT * FROM (
    SELECT r.IDPNota, r.CodiceSede, r.DataReg, r.Riga, r.Conto, c.Descrizione,
        CASE WHEN p.Includi_PRG = 1 AND c.RichiedePRG = 1 AND r.Progetto IS NULL THEN 'Progetto mancante'
             WHEN p.Includi_CDC = 1 AND c.RichiedeCDC = 1 AND r.CdC IS NULL THEN 'Centro di costo mancante'
             WHEN p.Includi_COMM = 1 AND c.RichiedeCOMM = 1 AND r.Commessa IS NULL THEN 'Commessa mancante' END AS Avviso
    FROM RigheControllate r CROSS JOIN Parametri p LEFT JOIN PianoDeiConti c ON c.Conto = r.Conto)
WHERE Avviso IS NOT NULL OR (SELECT Includi_Righe_NoProblemi FROM Parametri) = 1
ORDER BY IDPNota, Riga;
