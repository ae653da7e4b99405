-- The tables the pages read and write, in the column order they read by position (Select *).
-- Plain SQL for SQL Server and PostgreSQL alike; the schema dbo exists on SQL Server and is
-- made by scripts/site.sh on PostgreSQL.

-- A player's entry for one tournament day, found by CellNr and TNDate.
CREATE TABLE dbo.WebEntry (
    CellNr VARCHAR(20) NOT NULL,
    TNTourID VARCHAR(20) NOT NULL,
    TourDIV VARCHAR(50) NOT NULL,
    TourSub VARCHAR(50) NOT NULL,
    TNDate DATE NOT NULL,
    TeamName VARCHAR(100) NOT NULL,
    PlayerID INT NULL,
    PlayerName VARCHAR(100) NOT NULL,
    PlayerRole VARCHAR(50) NULL,
    TourName VARCHAR(100) NOT NULL,
    Venue VARCHAR(100) NOT NULL,
    Province VARCHAR(50) NULL,
    TeamID INT NOT NULL,
    TeamOrder INT NOT NULL,
    TotTeams INT NOT NULL,
    TotRounds INT NOT NULL
);

-- A team's opponent per round; LISTROUND is the round number, ROUND its name on the fixture grid.
CREATE TABLE dbo.WebOpponent (
    TNTourID VARCHAR(20) NOT NULL,
    TourDIV VARCHAR(50) NOT NULL,
    TourSub VARCHAR(50) NOT NULL,
    TeamID INT NOT NULL,
    TeamName VARCHAR(100) NOT NULL,
    ROUND VARCHAR(20) NOT NULL,
    LISTROUND INT NOT NULL,
    Time VARCHAR(20) NULL,
    VSTeam VARCHAR(100) NOT NULL,
    Field VARCHAR(20) NULL,
    VSTeamID INT NULL
);

-- A team's row of the division's results table: per round the score, the opponent's id and name.
-- Round scores start at 0, so the totals can be added up before every round is played.
CREATE TABLE dbo.ResultsTBL (
    ResultID INT NULL,
    TournID VARCHAR(20) NOT NULL,
    TourDIV VARCHAR(50) NOT NULL,
    TourSub VARCHAR(50) NOT NULL,
    TeamOrder INT NOT NULL,
    Teamid INT NOT NULL,
    TeamName VARCHAR(100) NOT NULL,
    RN1 DECIMAL(18,2) NOT NULL DEFAULT 0,
    TIDRn1 INT NULL,
    TNmeRn1 VARCHAR(100) NULL,
    RN2 DECIMAL(18,2) NOT NULL DEFAULT 0,
    TIDRn2 INT NULL,
    TNmeRn2 VARCHAR(100) NULL,
    RN3 DECIMAL(18,2) NOT NULL DEFAULT 0,
    TIDRn3 INT NULL,
    TNmeRn3 VARCHAR(100) NULL,
    RN4 DECIMAL(18,2) NOT NULL DEFAULT 0,
    TIDRn4 INT NULL,
    TNmeRn4 VARCHAR(100) NULL,
    RN5 DECIMAL(18,2) NOT NULL DEFAULT 0,
    TIDRn5 INT NULL,
    TNmeRn5 VARCHAR(100) NULL,
    RN6 DECIMAL(18,2) NOT NULL DEFAULT 0,
    TIDRn6 INT NULL,
    TNmeRn6 VARCHAR(100) NULL,
    RN7 DECIMAL(18,2) NOT NULL DEFAULT 0,
    TIDRn7 INT NULL,
    TNmeRn7 VARCHAR(100) NULL,
    RN8 DECIMAL(18,2) NOT NULL DEFAULT 0,
    TIDRn8 INT NULL,
    TNmeRn8 VARCHAR(100) NULL,
    RN9 DECIMAL(18,2) NOT NULL DEFAULT 0,
    TIDRn9 INT NULL,
    TNmeRn9 VARCHAR(100) NULL,
    RN10 DECIMAL(18,2) NOT NULL DEFAULT 0,
    TIDRn10 INT NULL,
    TNmeRn10 VARCHAR(100) NULL,
    RN11 DECIMAL(18,2) NOT NULL DEFAULT 0,
    TIDRn11 INT NULL,
    TNmeRn11 VARCHAR(100) NULL,
    RN12 DECIMAL(18,2) NOT NULL DEFAULT 0,
    TIDRn12 INT NULL,
    TNmeRn12 VARCHAR(100) NULL,
    Total DECIMAL(18,2) NOT NULL DEFAULT 0
);
