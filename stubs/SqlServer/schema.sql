-- Stand-in for the product's SQL Server (TDS over SQLite) for tests and local runs:
-- the schema of a new database. Types carry SQL Server names so that the stand-in
-- answers with the same column types (int, bigint, bit, decimal, varchar).
CREATE TABLE FournMag (id INTEGER PRIMARY KEY AUTOINCREMENT, type int, raison_sociale varchar(32));
CREATE TABLE Critere (id INTEGER PRIMARY KEY AUTOINCREMENT, nom varchar(30));
CREATE TABLE Taille (id INTEGER PRIMARY KEY AUTOINCREMENT, nom varchar(10));
CREATE TABLE Couleur (id INTEGER PRIMARY KEY AUTOINCREMENT, nom varchar(25));
CREATE TABLE Categorie (id INTEGER PRIMARY KEY AUTOINCREMENT, nom varchar(50), idtva int);
CREATE UNIQUE INDEX uni_cat ON Categorie (nom COLLATE NOCASE);
CREATE TABLE SousCategorie (id INTEGER PRIMARY KEY AUTOINCREMENT, nom varchar(50), idcat int);
CREATE TABLE Gamme (id INTEGER PRIMARY KEY AUTOINCREMENT, nom varchar(60), idCat int);
CREATE TABLE Grille (id INTEGER PRIMARY KEY AUTOINCREMENT, nom varchar(60), idCat int);
CREATE TABLE Model (id INTEGER PRIMARY KEY AUTOINCREMENT, nom varchar(25), idSCat int, idFourn int,
  idGri1 int, idGri2 int, observations varchar(255), visible bit);
CREATE TABLE Mod_Crit (id INTEGER PRIMARY KEY AUTOINCREMENT, idMod int, idCrit int);
-- Article.id is a bigint in the product; SQLite needs INTEGER here, and the stand-in reports it as bigint.
CREATE TABLE Article (id INTEGER PRIMARY KEY AUTOINCREMENT, code bigint, codeB varchar(15), idMod int,
  idCoul int, idTail int, idLong int, dernierPA decimal(19,2), pv decimal(19,2), pvs decimal(19,2), pam decimal(19,2));
CREATE UNIQUE INDEX IX_Article ON Article (code);
CREATE UNIQUE INDEX IX_CodeEAN ON Article (codeB);
CREATE TABLE Gri_Tail (idGri int, idTail int, rang int, PRIMARY KEY (idGri, idTail));
CREATE TABLE Gam_Coul (idGam int, idCoul int, PRIMARY KEY (idGam, idCoul));
INSERT INTO FournMag (type, raison_sociale) VALUES (2, 'MAGASIN');
