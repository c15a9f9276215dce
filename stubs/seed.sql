-- Startpreise der zwölf Länder für die Stand-in-Datenbank (stubs/db.sh).
REPLACE INTO spritpreise (land, preis) VALUES
    ('austria', 1.459), ('belgium', 1.689), ('czech', 1.479), ('france', 1.699),
    ('germany', 1.649), ('italy', 1.749), ('luxembourg', 1.419), ('netherlands', 1.779),
    ('poland', 1.539), ('slovakia', 1.529), ('switzerland', 1.899), ('uk', 1.589);
