-- Schema and dictionary of the ZenleBex database (Config.mdb). Each pkey_ column is its table's
-- primary key; the column order is the one stampa_pdf reads by index.
CREATE TABLE Sito_Puntuale (pkey_spu INT PRIMARY KEY, ubicazione_prov VARCHAR(10), ubicazione_com VARCHAR(10), id_spu VARCHAR(50), indirizzo VARCHAR(255), coord_x DOUBLE, coord_y DOUBLE, mod_identcoord VARCHAR(10), desc_modcoord VARCHAR(255), quota_slm DOUBLE, modo_quota VARCHAR(10), data_sito DATETIME, note_sito TEXT);
CREATE TABLE Sito_Lineare (pkey_sln INT PRIMARY KEY, ubicazione_prov VARCHAR(10), ubicazione_com VARCHAR(10), id_sln VARCHAR(50), acoord_x DOUBLE, acoord_y DOUBLE, bcoord_x DOUBLE, bcoord_y DOUBLE, mod_identcoord VARCHAR(10), desc_modcoord VARCHAR(255), aquota DOUBLE, bquota DOUBLE, data_sito DATETIME, note_sito TEXT);
CREATE TABLE Indagini_Puntuali (pkey_spu INT, pkey_indpu INT PRIMARY KEY, classe_ind VARCHAR(10), tipo_ind VARCHAR(10), id_indpu VARCHAR(100), id_indpuex VARCHAR(100), arch_ex VARCHAR(255), note_ind TEXT, prof_top DOUBLE, prof_bot DOUBLE, spessore DOUBLE, quota_slm_top DOUBLE, quota_slm_bot DOUBLE, data_ind DATETIME, doc_pag VARCHAR(50), doc_ind VARCHAR(255));
CREATE TABLE Indagini_Lineari (pkey_sln INT, pkey_indln INT PRIMARY KEY, classe_ind VARCHAR(10), tipo_ind VARCHAR(10), id_indln VARCHAR(100), id_indlnex VARCHAR(100), arch_ex VARCHAR(255), note_indln TEXT, data_ind DATETIME, doc_pag VARCHAR(50), doc_ind VARCHAR(255));
CREATE TABLE Parametri_Puntuali (pkey_indpu INT, pkey_parpu INT PRIMARY KEY, tipo_parpu VARCHAR(10), id_parpu VARCHAR(150), prof_top DOUBLE, prof_bot DOUBLE, spessore DOUBLE, quota_slm_top DOUBLE, quota_slm_bot DOUBLE, valore VARCHAR(50), attend_mis VARCHAR(10), tab_curve VARCHAR(255), note_par TEXT, data_par DATETIME);
CREATE TABLE Parametri_Lineari (pkey_indln INT, pkey_parln INT PRIMARY KEY, tipo_parln VARCHAR(10), id_parln VARCHAR(150), prof_top DOUBLE, prof_bot DOUBLE, spessore DOUBLE, quota_slm_top DOUBLE, quota_slm_bot DOUBLE, valore VARCHAR(50), attend_mis VARCHAR(10), note_par TEXT, data_par DATETIME);
CREATE TABLE Curve (pkey_curve INT PRIMARY KEY, pkey_parpu INT, cond_curve VARCHAR(255), varx VARCHAR(50), vary VARCHAR(50));
CREATE TABLE des_tipo_coor (des_tipo_coor VARCHAR(255), leg_tipo_coor VARCHAR(10));
CREATE TABLE des_tipo_quota (des_tipo_coor VARCHAR(255), leg_tipo_coor VARCHAR(10));
CREATE TABLE DES_classe_indagine (sig_classe_indagine VARCHAR(10), des_classe_indagine VARCHAR(255));
CREATE TABLE DES_tipo_indagine (sig_tipo_indagine VARCHAR(10), des_tipo_indagine VARCHAR(255));
CREATE TABLE DES_parametri (tipo_par VARCHAR(10), descr_par VARCHAR(255), u_misura VARCHAR(20), val_min VARCHAR(20), val_max VARCHAR(20));
CREATE TABLE ANA_Parametri (id_gen VARCHAR(1), id_cla VARCHAR(10), id_tip VARCHAR(10), id_par VARCHAR(10), opz_curve BIT);
CREATE TABLE DES_strati_lito (id_s_lito VARCHAR(10), des_s_lito VARCHAR(255));
CREATE TABLE DES_aff_misura (id_aff_mis VARCHAR(10), des_aff_mis VARCHAR(255));
CREATE TABLE Limiti (minp INT, maxp INT, minl INT, maxl INT);

INSERT INTO des_tipo_coor VALUES ('Rilievo GPS', 'GPS'), ('Carta tecnica regionale', 'CTR'), ('Foto aerea', 'FA');
INSERT INTO des_tipo_quota VALUES ('Rilievo GPS', 'GPS'), ('Carta tecnica regionale', 'CTR'), ('Modello digitale del terreno', 'DEM');
INSERT INTO DES_classe_indagine VALUES ('S', 'Sondaggio'), ('PG', 'Prova geofisica in sito'), ('GL', 'Geofisica lineare');
INSERT INTO DES_tipo_indagine VALUES ('SC', 'Sondaggio a carotaggio continuo'), ('SD', 'Sondaggio a distruzione'), ('HVSR', 'Microtremore a stazione singola'), ('SR', 'Sismica a rifrazione');
INSERT INTO DES_parametri VALUES ('L', 'Litologia', NULL, NULL, NULL), ('VS', 'Velocita onde S', 'm/s', '0', '3000'), ('G', 'Curva di decadimento del modulo di taglio', NULL, NULL, NULL), ('F0', 'Frequenza fondamentale', 'Hz', '0,1', '20'), ('VP', 'Velocita onde P', 'm/s', '0', '8000');
INSERT INTO ANA_Parametri VALUES ('P', 'S', 'SC', 'L', 0), ('P', 'S', 'SC', 'VS', 0), ('P', 'S', 'SC', 'G', 1), ('P', 'S', 'SD', 'L', 0), ('P', 'S', 'SD', 'VS', 0), ('P', 'PG', 'HVSR', 'F0', 0), ('L', 'GL', 'SR', 'VP', 0), ('L', 'GL', 'SR', 'VS', 0);
INSERT INTO DES_strati_lito VALUES ('A', 'Argilla'), ('S', 'Sabbia'), ('G', 'Ghiaia'), ('R', 'Roccia');
INSERT INTO DES_aff_misura VALUES ('A', 'Alta'), ('M', 'Media'), ('B', 'Bassa');
INSERT INTO Limiti VALUES (1, 9999, 1, 9999);
