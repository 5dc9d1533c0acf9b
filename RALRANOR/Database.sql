-- Schema of Database.mdb: the tables the program reads and writes but that no code of the program creates.
-- When Database.mdb is missing, the database stand-in (stubs/OleDb) creates it from this file; the tables that
-- AggiornaDB creates at start are not here, the program makes them itself. Jet DDL as the program writes it,
-- one statement per ";". Columns are in the order the code reads them by index.

-- Read by index: 0 ID, 2 DataOperazione, 3 CodiceFiscale (RALRANOR.TabelleDitronNettuna.vb, RALRANOR.ElencoTrasmissioni.vb); the INSERT in RALRANOR.InvioTelematico.vb names the rest in this order.
CREATE TABLE SistemaTSGestione (ID COUNTER primary key, TipoDiOperazione text(255), DataOperazione Date, CodiceFiscale text(255), TipoDocumento text(255), IDDocumento int, PagAnticipato text(255), IDEsito int, DataPagamento Date);

-- Read by index 0 to 8 (RALRANOR.InvioTelematico.vb, RALRANOR.ElencoTrasmissioni.vb, RALRANOR.SelezioneDaElenco.vb), in the order of the INSERT in RALRANOR.InvioTelematico.vb.
CREATE TABLE SistemaTSEsito (ID COUNTER primary key, Protocollo text(255), Descrizione text(255), DataEsito Date, CodiceEsito text(255), CodiceErrore text(255), FileAllegato text(255), CodER text(255), DesER text(255));

-- Read by index 4 DataRimborso, 5, 6, 7 (RALRANOR.SelezioneDaElenco.vb), in the order of the INSERT in RALRANOR.InvioTelematico.vb.
CREATE TABLE SistemaTSRimborso (ID COUNTER primary key, IDDocInvio int, IDDocRimborso int, TipoDocRimborso text(255), DataRimborso Date, NumCassaRimborso text(255), NumDocRimborso text(255), Piva text(255));

-- Sale lines, several per IDLista. Read by index 0 to 5, 9 DataLista, 11 NumScontrino, 13 TesseraSanitaria, 14 (RALRANOR.ElencoTrasmissioni.vb, RALRANOR.SelezioneDaElenco.vb).
-- Column 16, Cancellato, is added at start by AggiornaDB (TABStoricoListaVenditeDelete). Columns 6, 7, 8 and 15 are read by no code.
CREATE TABLE StoricoListaVendite (ID COUNTER primary key, IDLista int, Codice text(255), Descrizione text(255), Quantita double, Prezzo double, Campo06 text(255), Campo07 text(255), Campo08 text(255), DataLista Date, NumeroCassa text(255), NumScontrino text(255), CH text(255), TesseraSanitaria text(255), TipoSpesa text(255), Campo15 text(255));

-- The sale lines as sent with a change (operation IDOperazione); read by the same indexes as StoricoListaVendite.
CREATE TABLE StoricoListaVenditeVariazione (ID COUNTER primary key, IDLista int, Codice text(255), Descrizione text(255), Quantita double, Prezzo double, Campo06 text(255), Campo07 text(255), Campo08 text(255), DataLista Date, NumeroCassa text(255), NumScontrino text(255), CH text(255), TesseraSanitaria text(255), TipoSpesa text(255), Campo15 text(255), IDOperazione int);

-- Owner data, in the order of the INSERT in RALRANOR.ElencoTrasmissioni.vb.
CREATE TABLE SistemaTSdati (ID COUNTER primary key, CodiceFiscale text(255), PartitaIVA text(255), CodiceRegione text(255), CodiceASL text(255), CodiceSSA text(255), SistemaTSusername text(255), SistemaTSpassword text(255), PinCode text(255));

-- Invoice heading, in the order of the INSERT in RALRANOR.ElencoTrasmissioni.vb.
CREATE TABLE DatiFatture (ID COUNTER primary key, Nome text(255), Via text(255), N text(255), CAP text(255), Comune text(255), Reg text(255), Telefono text(255), Provincia text(255));

-- The device number; the last row is read (RALRANOR.AnteprimaInvioSingolo.vb).
CREATE TABLE SistemaTSCassa (ID COUNTER primary key, NumeroCassa text(255));

-- The zip program's path, read by index 1 (RALRANOR.AssistenzaAggiornamenti.vb).
CREATE TABLE TabZipXP (ID COUNTER primary key, PercorsoProgrammaZIP text(255));

-- Only counted, as a mark of the program's database when one is imported (RALRANOR.ImportazioneBigIITouch.vb).
CREATE TABLE TABAGG (ID COUNTER primary key);
