-- Schema of Boggle.mdb; the build makes the database from it with sqlite3 when it is absent.
CREATE TABLE Users (UserName TEXT COLLATE NOCASE PRIMARY KEY, CreationDate DATETIME);
CREATE TABLE Games (GameID INTEGER PRIMARY KEY, GameDate DATETIME, GridSize INTEGER, CompuScore INTEGER,
    PlayerScore INTEGER, CompuProfile TEXT, PlayerProfile TEXT, Player TEXT);
