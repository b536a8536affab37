-- Sample rows for the example of part 2: invoice 1 of branch 'PRINC'. Load after ../../002_NPFatturaElettronicaV121/schema.sql.
INSERT INTO AgenziaEntrateStatiEsteri VALUES (1, 'IT');
INSERT INTO AziendaAltriDati VALUES (NULL, '', '', '', '', '', '', '', 0);
INSERT INTO FatturaElettronicaTesta VALUES (1, 'PRINC', 500,
    0, '01234567890', 'RSSMRA80A01F205X', 'IT', 'Studio Rossi & Figli Srl',
    'Via Garibaldi 1', '20100', 'Milano', 'mi', '0212345678', 'info@studiorossi.it', 'RF01',
    NULL, '0000000', 'cliente@pec.it',
    '09876543210', '', 'Bianchi Città Spa', 'Corso Roma 5', '10100', 'Torino', 'TO', 'IT',
    'TD01', 'eur', '2026-03-15 00:00:00', '12/2026',
    1220.0, 1000.0, 'Consulenza di marzo',
    0, 0, 0.0, 0.0, '', 0.0, '', '', '', 'Genera', 1);
INSERT INTO FatturaElettronicacorpo VALUES (1, 1, '', 'CONS', 'Consulenza fiscale', 'ore', 10.0, 100.0, 1000.0, 22.0, 0.0,
    0, 0, 0, 0, 0, 0, NULL, NULL, NULL, NULL);
INSERT INTO fatturaelettronicapag VALUES (500, 1, 'Bonifico', '2026-04-15 00:00:00', 1220.0, 'it60 x054 2811 1010 0000 0123 456');
INSERT INTO FatturaElettronicariepilogo VALUES (500, '22', 22.0, 1000.0, 220.0, 'Iva 22%', 0, 0, 0, 0, 0, 0, 0);
