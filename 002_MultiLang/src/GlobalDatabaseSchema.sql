-- Tables of a new, empty global translation database (SQL Server Compact mode, kept as a SQLite file by
-- the SqlServerCe stand-in). A new file: sqlite3 GlobalTranslations.sdf < GlobalDatabaseSchema.sql
-- GeneralTextsNeutral and TranslationMemory are queries of their table adapters, not tables.
-- Text columns are COLLATE NOCASE: compared ignoring case and trailing spaces, as in SQL Server Compact.
-- StringID, TextID and WordID are identity keys; LanguageID is set by the program.
CREATE TABLE Languages (
    LanguageID      int NOT NULL PRIMARY KEY,
    LanguageName    nvarchar(50) COLLATE NOCASE NOT NULL,
    NeutralID       int NOT NULL,
    ColumnNumber    int NULL,
    PreferredFont   nvarchar(50) COLLATE NOCASE NULL,
    PreferredSize   int NULL,
    IetfLanguageTag nvarchar(50) COLLATE NOCASE NOT NULL UNIQUE
);
CREATE TABLE GeneralIds (
    StringID         INTEGER PRIMARY KEY AUTOINCREMENT,
    OriginalLanguage int NULL REFERENCES Languages (LanguageID)
);
CREATE TABLE GeneralTexts (
    TextID               INTEGER PRIMARY KEY AUTOINCREMENT,
    StringID             int NOT NULL REFERENCES GeneralIds (StringID),
    LanguageID           int NOT NULL REFERENCES Languages (LanguageID),
    LanguageText         nvarchar(4000) COLLATE NOCASE NOT NULL,
    AcceleratorPosition  int NULL,
    PreferredTranslation bit NOT NULL DEFAULT 0
);
CREATE INDEX GeneralTextsStringID ON GeneralTexts (StringID, LanguageID);
CREATE INDEX GeneralTextsLanguageText ON GeneralTexts (LanguageID, LanguageText);
CREATE TABLE Words (
    WordID            INTEGER PRIMARY KEY AUTOINCREMENT,
    NeutralLanguageID int NOT NULL,
    WordText          nvarchar(255) COLLATE NOCASE NOT NULL,
    Ignored           bit NOT NULL DEFAULT 0
);
CREATE INDEX WordIndex ON Words (NeutralLanguageID, WordText);
CREATE TABLE WordMap (
    WordID int NOT NULL REFERENCES Words (WordID),
    TextID int NOT NULL REFERENCES GeneralTexts (TextID)
);
CREATE INDEX WordIDIndex ON WordMap (WordID);
CREATE INDEX WordMapTextID ON WordMap (TextID);
CREATE TABLE GeneralAttributes (
    Name      nvarchar(50) COLLATE NOCASE NOT NULL PRIMARY KEY,
    TextValue nvarchar(50) COLLATE NOCASE NULL,
    NumValue  int NULL
);
INSERT INTO GeneralAttributes (Name, TextValue, NumValue) VALUES ('DatabaseVersion', '4', 4);
