-- Tabelle des Preisservers, die preise_updaten (functions.vb) abfragt: ein Dieselpreis je Land.
CREATE TABLE IF NOT EXISTS spritpreise (
    land VARCHAR(32) NOT NULL PRIMARY KEY,
    preis DECIMAL(6,3) NOT NULL
);
