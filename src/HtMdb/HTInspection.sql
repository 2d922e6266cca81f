-- HTInspection.MDB: the kept confirmed results and the own-history statistics.
-- SQLite schema of the Access database the code opens as MyPath & "\HTInspection.MDB". The Jet stand-in
-- (stubs/Jet) makes a missing database file from this script. Names are spelled as the code spells them.
-- Types: INTEGER for whole numbers and Yes/No (-1/0), REAL for fractional values, TEXT for strings and
-- for keys the code slices or compares as text (RACE, HTIME, TSUKIHI, ticket numbers).
-- Each table has a comment naming what writes it, or that it holds supplied data and ships empty.

-- JVDSeiRa: written by code
--   INSERT JVDAccess.vb:670 (confirmed results), ADODB row .Delete PastResultDelete.vb:100-110
CREATE TABLE JVDSeiRa (
    RACE TEXT,
    TSUKIHI TEXT,
    YR INTEGER,
    BASHO INTEGER,
    DG INTEGER,
    YOUBI TEXT,
    SHUBETU INTEGER,
    JOUKEN TEXT,
    KYORI INTEGER,
    TRACK TEXT,
    HONDAI TEXT,
    NKAI INTEGER,
    GRADE TEXT,
    TENKOU INTEGER,
    BABA INTEGER,
    BABA2 INTEGER,
    TOUSUU INTEGER
);

-- JVDSeiSe: written by code
--   INSERT JVDAccess.vb:513, ADODB row .Delete PastResultDelete.vb:118-128
CREATE TABLE JVDSeiSe (
    RACE TEXT,
    HNO INTEGER,
    BNO INTEGER,
    HNAME TEXT,
    ORD1 INTEGER,
    ORD2 INTEGER,
    ACD INTEGER,
    TMDF TEXT,
    TIM INTEGER,
    L3F INTEGER,
    JWT INTEGER,
    HWT INTEGER,
    CORD TEXT,
    BLN INTEGER,
    HAGE INTEGER,
    HAGE2 INTEGER,
    MF INTEGER,
    JNO INTEGER,
    TRNO INTEGER,
    FAV INTEGER,
    ODDS INTEGER
);

-- JVDSeiHr: written by code
--   INSERT JVDAccess.vb:898, ADODB row .Delete PastResultDelete.vb:136-146
CREATE TABLE JVDSeiHr (
    Race TEXT,
    TNO1 TEXT,
    TKIN1 TEXT,
    TNO2 TEXT,
    TKIN2 TEXT,
    TNO3 TEXT,
    TKIN3 TEXT,
    FNO1 TEXT,
    FKIN1 TEXT,
    FNO2 TEXT,
    FKIN2 TEXT,
    FNO3 TEXT,
    FKIN3 TEXT,
    FNO4 TEXT,
    FKIN4 TEXT,
    FNO5 TEXT,
    FKIN5 TEXT,
    WakuBan01 TEXT,
    WakuHaitou01 TEXT,
    WakuBan02 TEXT,
    WakuHaitou02 TEXT,
    WakuBan03 TEXT,
    WakuHaitou03 TEXT,
    UmaBan01 TEXT,
    UmaHaitou01 TEXT,
    UmaBan02 TEXT,
    UmaHaitou02 TEXT,
    UmaBan03 TEXT,
    UmaHaitou03 TEXT,
    WideBan01 TEXT,
    WideHaitou01 TEXT,
    WideBan02 TEXT,
    WideHaitou02 TEXT,
    WideBan03 TEXT,
    WideHaitou03 TEXT,
    WideBan04 TEXT,
    WideHaitou04 TEXT,
    WideBan05 TEXT,
    WideHaitou05 TEXT,
    WideBan06 TEXT,
    WideHaitou06 TEXT,
    WideBan07 TEXT,
    WideHaitou07 TEXT,
    UmaT01 TEXT,
    UmaTKin01 TEXT,
    UmaT02 TEXT,
    UmaTKin02 TEXT,
    UmaT03 TEXT,
    UmaTKin03 TEXT,
    UmaT04 TEXT,
    UmaTKin04 TEXT,
    UmaT05 TEXT,
    UmaTKin05 TEXT,
    UmaT06 TEXT,
    UmaTKin06 TEXT,
    Uma3R01 TEXT,
    Uma3RKin01 TEXT,
    Uma3R02 TEXT,
    Uma3RKin02 TEXT,
    Uma3R03 TEXT,
    Uma3RKin03 TEXT,
    Uma3RT01 TEXT,
    Uma3RTKin01 TEXT,
    Uma3RT02 TEXT,
    Uma3RTKin02 TEXT,
    Uma3RT03 TEXT,
    Uma3RTKin03 TEXT,
    Uma3RT04 TEXT,
    Uma3RTKin04 TEXT,
    Uma3RT05 TEXT,
    Uma3RTKin05 TEXT,
    Uma3RT06 TEXT,
    Uma3RTKin06 TEXT
);

-- ItemsAnalizeKeep: supplied data: no code inserts into it, it ships empty, only read and row-deleted
--   read (MultiInspection.vb:852, InspectionGraphChoice.3.vb:888-1055) and ADODB row-deleted (PastResultDelete.vb:154), never inserted
CREATE TABLE ItemsAnalizeKeep (
    RACE TEXT,
    BLN INTEGER,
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
    WeatherGroup INTEGER,
    HNO INTEGER,
    MF INTEGER,
    HAGE INTEGER,
    JNOJ TEXT,
    TRNOJ TEXT,
    AblGroup TEXT,
    L3FAblGroup TEXT,
    OddsGroup TEXT,
    DataNumGroup TEXT,
    [馬券ランク] TEXT,
    ExpRank1 TEXT,
    ExpRank2 TEXT,
    ProbRank1 TEXT,
    ProbRank2 TEXT,
    IndexGroup TEXT,
    IndexGroup2 TEXT,
    IndexGroup3 TEXT,
    IndexGroupWin TEXT,
    IndexGroupWin2 TEXT,
    IndexGroupWin3 TEXT,
    ACD INTEGER
);

-- HitIncomeKeep: supplied data: no code inserts into it, it ships empty, only read and row-deleted
--   read (MultiInspection.vb:852, InspectionGraphChoice.3.vb) and ADODB row-deleted (PastResultDelete.vb:172), never inserted
CREATE TABLE HitIncomeKeep (
    RACE TEXT,
    BLN INTEGER,
    HitWin INTEGER,
    IncomeWin REAL,
    HitPlace INTEGER,
    IncomePlace REAL
);

-- StatisticBase2: written by code
--   CommonInitializeM3 InspectionGraphChoice.3.vb:1094 + INSERT literal VALUES :1102/:1112, read InspectionGraphChoice.4.vb:133
CREATE TABLE StatisticBase2 (
    SelectedItem TEXT,
    DGJ TEXT,
    DNum INTEGER,
    Hit INTEGER,
    Income REAL
);

-- StatisticBaseIns: make-table whose columns depend on the users check boxes, NOT pre-created.
--   DROP + SELECT <checked ItemsAnalizeKeep cols>, Count([HitIncomeKeep]!RACE) AS TicketNum, Sum(..) ... INTO StatisticBaseIns ... GROUP BY (MultiInspection.vb:841-859)
--   Example shape (Year + HNO checked):
--   CREATE TABLE StatisticBaseIns (YEAR INTEGER, HNO INTEGER, TicketNum INTEGER, ToatalHitWin INTEGER, TotalIncomeWin REAL, ToatalHitPlace INTEGER, TotalIncomePlace REAL),
