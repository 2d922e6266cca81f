-- HTSource.MDB: the weekly source data: forecast odds, jockey and trainer names, return rates and the coefficient tables of the index calculation.
-- SQLite schema of the Access database the code opens as MyPath & "\HTSource.MDB". The Jet stand-in
-- (stubs/Jet) makes a missing database file from this script. Names are spelled as the code spells them.
-- Types: INTEGER for whole numbers and Yes/No (-1/0), REAL for fractional values, TEXT for strings and
-- for keys the code slices or compares as text (RACE, HTIME, TSUKIHI, ticket numbers).
-- Each table has a comment naming what writes it, or that it holds supplied data and ships empty.

-- kol_ods2: supplied data: no code writes it, it ships empty
--   forecast odds fallback (RaceMenuForm.3.vb:239, MailTransForm.5.vb:193), T01..T18 passed to koloddsC(String)
CREATE TABLE kol_ods2 (
    RACECODE TEXT,
    T01 TEXT,
    T02 TEXT,
    T03 TEXT,
    T04 TEXT,
    T05 TEXT,
    T06 TEXT,
    T07 TEXT,
    T08 TEXT,
    T09 TEXT,
    T10 TEXT,
    T11 TEXT,
    T12 TEXT,
    T13 TEXT,
    T14 TEXT,
    T15 TEXT,
    T16 TEXT,
    T17 TEXT,
    T18 TEXT
);

-- JVDKisi: supplied data: no code writes it, it ships empty
--   jockey master (DataCorrectClass.vb:281)
CREATE TABLE JVDKisi (
    KISCODE INTEGER,
    KISKANJI TEXT
);

-- JVDChok: supplied data: no code writes it, it ships empty
--   trainer master (DataCorrectClass.vb:312)
CREATE TABLE JVDChok (
    CHOCODE INTEGER,
    CHOKANJI TEXT
);

-- InspectionByIndex1DG: supplied data: no code writes it, it ships empty
--   return-rate by index group (ExpIndexForm.vb:1035-1125, RankM.vb:17/52)
CREATE TABLE InspectionByIndex1DG (
    DGJ TEXT,
    IndexGroup TEXT,
    ReturnRatePlace REAL,
    ReturnRateWin REAL,
    HitRatePlace REAL
);

-- IpatId: supplied data: no code writes it, it ships empty
--   settings (ResultForm.vb:1357)
CREATE TABLE IpatId (
    JraURL TEXT
);

-- FunctionExpProbBaseWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionExpProbBaseWin (
    ProbRank1 TEXT,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionExpProbBase: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionExpProbBase (
    ProbRank1 TEXT,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceAWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceAWin (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceA: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceA (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceBWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceBWin (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceB: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceB (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceCWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceCWin (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceC: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceC (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceDWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceDWin (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceD: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceD (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceEWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceEWin (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceE: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceE (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceFWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceFWin (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceF: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceF (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceGWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceGWin (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceG: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceG (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceHWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceHWin (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceH: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceH (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceIWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceIWin (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionOddsBalanceI: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionOddsBalanceI (
    DNum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionDGWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionDGWin (
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionDG: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionDG (
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionTrnaWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionTrnaWin (
    TRNA INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionTrna: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionTrna (
    TRNA INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionGrcdWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionGrcdWin (
    Grcd INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionGrcd: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionGrcd (
    Grcd INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionWeatherWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionWeatherWin (
    Weather INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionWeather: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionWeather (
    Weather INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionKyoriKubunWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionKyoriKubunWin (
    DistanceGroup INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionKyoriKubun: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionKyoriKubun (
    DistanceGroup INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionDataNumWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionDataNumWin (
    DataNumGroup INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionDataNum: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionDataNum (
    DataNumGroup INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionVarExpWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionVarExpWin (
    VarRank TEXT,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionVarExp: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionVarExp (
    VarRank TEXT,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionL3FWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionL3FWin (
    AblL3FGroup TEXT,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionL3F: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionL3F (
    AblL3FGroup TEXT,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionHnumWin: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionHnumWin (
    Hnum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);

-- FunctionHnum: supplied data: no code writes it, it ships empty
--   coefficient table for ExpIndexMojule (y = A1 + B1*x + C1*x^2 style coefficients, read into Single)
CREATE TABLE FunctionHnum (
    Hnum INTEGER,
    DGJ TEXT,
    A1 REAL,
    B1 REAL,
    C1 REAL
);
