-- HTStatistic.MDB: the downloaded statistics and the tables the statistics screens make from them.
-- SQLite schema of the Access database the code opens as MyPath & "\HTStatistic.MDB". The Jet stand-in
-- (stubs/Jet) makes a missing database file from this script. Names are spelled as the code spells them.
-- Types: INTEGER for whole numbers and Yes/No (-1/0), REAL for fractional values, TEXT for strings and
-- for keys the code slices or compares as text (RACE, HTIME, TSUKIHI, ticket numbers).
-- Each table has a comment naming what writes it, or that it holds supplied data and ships empty.

-- ItemsAnalize1: supplied data: no code writes it, it ships empty
--   downloaded statistics (StatisticForm, MultiInspection, InspectionGraphChoice.2)
CREATE TABLE ItemsAnalize1 (
    RACE TEXT,
    BLN INTEGER,
    ExpRank1 TEXT,
    ExpRank2 TEXT,
    ProbRank1 TEXT,
    ProbRank2 TEXT
);

-- ItemsAnalize2: supplied data: no code writes it, it ships empty
--   per race attributes, Min/Max([YEAR]*100+[Month]) in StaisticDate.vb:30
CREATE TABLE ItemsAnalize2 (
    RACE TEXT,
    YEAR INTEGER,
    Month INTEGER,
    TRNAJ TEXT,
    GRADEJ TEXT,
    SHUBETUJ TEXT,
    TOUSUU INTEGER,
    DGJ TEXT,
    KYORI INTEGER,
    KyoriGroup TEXT,
    RaceNo INTEGER,
    CondGrcd INTEGER,
    GrcdGroup INTEGER,
    CondWeather INTEGER,
    WeatherGroup INTEGER
);

-- ItemsAnalize3: supplied data: no code writes it, it ships empty
--   per runner attributes
CREATE TABLE ItemsAnalize3 (
    RACE TEXT,
    BLN INTEGER,
    HNO INTEGER,
    MF INTEGER,
    HAGE INTEGER,
    JNO INTEGER,
    TRNO INTEGER,
    KISKANJI TEXT,
    CHOKANJI TEXT,
    AblGroup TEXT,
    L3FAblGroup TEXT,
    OddsGroup TEXT,
    DataNumGroup TEXT,
    [馬券ランク] TEXT,
    ACD INTEGER
);

-- ItemsAnalize4: supplied data: no code writes it, it ships empty
--   place index groups
CREATE TABLE ItemsAnalize4 (
    RACE TEXT,
    BLN INTEGER,
    IndexGroup TEXT,
    IndexGroup2 TEXT,
    IndexGroup3 TEXT
);

-- ItemsAnalize5: supplied data: no code writes it, it ships empty
--   win index groups
CREATE TABLE ItemsAnalize5 (
    RACE TEXT,
    BLN INTEGER,
    IndexGroupWin TEXT,
    IndexGroupWin2 TEXT,
    IndexGroupWin3 TEXT
);

-- Hit&Income: supplied data: no code writes it, it ships empty
--   per runner hits/payouts, name needs [brackets]
CREATE TABLE [Hit&Income] (
    RACE TEXT,
    BLN INTEGER,
    HitWin INTEGER,
    IncomeWin REAL,
    HitPlace INTEGER,
    IncomePlace REAL
);

-- StatisticBase2: written by code
--   CommonInitializeM3 InspectionGraphChoice.2.vb:1111 + INSERT literal VALUES :1116/:1124, read InspectionGraphChoice.4.vb:133
CREATE TABLE StatisticBase2 (
    SelectedItem TEXT,
    DGJ TEXT,
    DNum INTEGER,
    Hit INTEGER,
    Income REAL
);

-- StatisticBase: make-table whose columns depend on the users check boxes, NOT pre-created.
--   DROP + SELECT <checked ItemsAnalizeN cols>, Count([Hit&InCome]!RACE) AS TicketNum, Sum(..) AS ToatalHitWin/TotalIncomeWin/ToatalHitPlace/TotalIncomePlace INTO StatisticBase ... GROUP BY (StatisticForm.vb:491-512, MultiInspection.vb:807-829)
--   Example shape (Year + HNO checked):
--   CREATE TABLE StatisticBase (YEAR INTEGER, HNO INTEGER, TicketNum INTEGER, ToatalHitWin INTEGER, TotalIncomeWin REAL, ToatalHitPlace INTEGER, TotalIncomePlace REAL),
