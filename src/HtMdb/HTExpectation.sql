-- HTExpectation.MDB: the main working database: the forecast work tables, results, kept predictions, mail settings and weights, and the week of races the forecast reads.
-- SQLite schema of the Access database the code opens as MyPath & "\HTExpectation.MDB". The Jet stand-in
-- (stubs/Jet) makes a missing database file from this script. Names are spelled as the code spells them.
-- Types: INTEGER for whole numbers and Yes/No (-1/0), REAL for fractional values, TEXT for strings and
-- for keys the code slices or compares as text (RACE, HTIME, TSUKIHI, ticket numbers).
-- Each table has a comment naming what writes it, or that it holds supplied data and ships empty.

-- SelectRace: written by code
--   DELETE+INSERT..SELECT per run (RaceMenuForm.3.vb:81/98, MailTransForm.5.vb:78/88)
CREATE TABLE SelectRace (
    Race TEXT,
    BLN INTEGER,
    HNO INTEGER
);

-- ConditionTable: written by code
--   DELETE+INSERT..SELECT ConditionF.vb:1217/1223, ADODB .Fields().Value=/.Update ConditionF.vb:838-921
CREATE TABLE ConditionTable (
    HTime TEXT,
    RACE TEXT,
    YEAR INTEGER,
    TSUKIHI TEXT,
    TRNANo INTEGER,
    TRNAJ TEXT,
    RaceNO INTEGER,
    DG INTEGER,
    DG2 TEXT,
    CondGrcd INTEGER,
    CondWeather INTEGER,
    CondHno INTEGER
);

-- JVDCondition: written by code
--   CommonInitializeM2 ConditionF.vb:1049, INSERT literal VALUES ConditionF.vb:1128
CREATE TABLE JVDCondition (
    RACE TEXT,
    IssueTime TEXT,
    MyYear INTEGER,
    MyMonth INTEGER,
    MyDay INTEGER,
    Basho TEXT,
    GrcdG INTEGER,
    GrcdD INTEGER,
    Weather INTEGER,
    DataKind INTEGER
);

-- JVDHorseWeight: written by code
--   CommonInitializeM HorseWeightForm.vb:318, INSERT JVDAccess.vb:357, HorseWeightForm.vb:406
CREATE TABLE JVDHorseWeight (
    RACE TEXT,
    HNo INTEGER,
    HName TEXT,
    HWeight INTEGER,
    PM TEXT,
    WeightDif TEXT
);

-- JVDTorikeshi: written by code
--   INSERT JVDAccess.vb:404, DELETE RaceMenuForm.3.vb:129, MailTransForm.5.vb:121
CREATE TABLE JVDTorikeshi (
    RACE TEXT,
    HNO INTEGER,
    Flg INTEGER
);

-- JVDSokuhouSeisekiRa: written by code
--   INSERT JVDAccess.vb:703 (live results), CommonInitializeM3 JVDAccess.vb:984
CREATE TABLE JVDSokuhouSeisekiRa (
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

-- JVDSokuhouSeisekiSe: written by code
--   INSERT JVDAccess.vb:550, CommonInitializeM3 JVDAccess.vb:986
CREATE TABLE JVDSokuhouSeisekiSe (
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

-- JVDSokuhouSeisekiHr: written by code
--   INSERT JVDAccess.vb:929, CommonInitializeM3 JVDAccess.vb:988
CREATE TABLE JVDSokuhouSeisekiHr (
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

-- ExpAblCal06B1: written by code
--   AblCal02.vb:27 DELETE, :42 INSERT..SELECT
CREATE TABLE ExpAblCal06B1 (
    Race TEXT,
    BLN INTEGER,
    CondGrcd INTEGER,
    AvgGRCD REAL,
    [Ｙ切片] REAL,
    [傾き] REAL
);

-- ExpAblCal06B2: written by code
--   AblCal02.vb:109 DELETE, :121 INSERT..SELECT
CREATE TABLE ExpAblCal06B2 (
    Race TEXT,
    BLN INTEGER,
    CondWeather INTEGER,
    AvgWeather REAL,
    [Ｙ切片S] REAL,
    [傾きS] REAL
);

-- ExpAblCal06B3: written by code
--   AblCal02.vb:186 DELETE, :197 INSERT..SELECT
CREATE TABLE ExpAblCal06B3 (
    Race TEXT,
    BLN INTEGER,
    HNO INTEGER,
    [平均馬番] REAL,
    B2 REAL,
    C2 REAL,
    A2 REAL,
    CondHno INTEGER
);

-- ExpAblCal06BB1: written by code
--   AblCal02.vb:54 DELETE, :73 INSERT VALUES(?)
CREATE TABLE ExpAblCal06BB1 (
    RACE TEXT,
    BLN INTEGER,
    GrcdAbl REAL
);

-- ExpAblCal06BB2: written by code
--   AblCal02.vb:133 DELETE, :150 INSERT VALUES(?)
CREATE TABLE ExpAblCal06BB2 (
    RACE TEXT,
    BLN INTEGER,
    WeatherAbl REAL
);

-- ExpAblCal06BB3: written by code
--   AblCal02.vb:216 DELETE, :233 INSERT VALUES(?)
CREATE TABLE ExpAblCal06BB3 (
    RACE TEXT,
    BLN INTEGER,
    HnoAbl REAL
);

-- ExpAblCalLST2: written by code
--   AblCal02.vb:263 DELETE, :270 INSERT..SELECT
CREATE TABLE ExpAblCalLST2 (
    Race TEXT,
    BLN INTEGER,
    GrcdAbl REAL,
    WeatherAbl REAL,
    HnoAbl REAL
);

-- ExpFinalAblB: written by code
--   AblCal03.vb:137 DELETE, :145 INSERT..SELECT
CREATE TABLE ExpFinalAblB (
    Race TEXT,
    BLN INTEGER,
    BaseAbl REAL,
    NowadaysAbl1 REAL,
    NowadaysAbl2 REAL,
    NowadaysAbl3 REAL,
    TatakiAbl REAL,
    IntervalAbl REAL,
    TenkaiAbl REAL,
    DistanceExpAbl REAL,
    TrackDirectAbl REAL,
    DistanceAbl REAL,
    JwtAbl REAL,
    KisiAbl REAL,
    ChokAbl REAL,
    TeppouAblEh REAL,
    IntervalAblEh REAL,
    TatakiAblEh REAL,
    GrcdAbl REAL,
    WeatherAbl REAL,
    HnoAbl REAL,
    SameDistanceAbl REAL,
    SameSeasonAbl REAL,
    SameTrackAbl REAL,
    SameDistanceGroupAbl REAL,
    DataNumDistance INTEGER,
    DataNumSeason INTEGER,
    DataNumTrackName INTEGER,
    DataNumDistanceGroup INTEGER
);

-- ExpFinalAbl: written by code
--   AblCal03.vb:203 DELETE, :239 INSERT VALUES(?)
CREATE TABLE ExpFinalAbl (
    Race TEXT,
    BLN INTEGER,
    BaseAbl REAL,
    FinalAbl1 REAL,
    FinalAbl2 REAL
);

-- ExpBaseAblLSTB: written by code
--   AblCal03.vb:526 DELETE, :538 INSERT..SELECT
CREATE TABLE ExpBaseAblLSTB (
    Race TEXT,
    BLN INTEGER,
    HNO INTEGER,
    DataNumLst INTEGER,
    AvgOrderRateLst REAL,
    StOrderRateLst REAL,
    StAblLst REAL,
    VarAblLst REAL,
    AvgL3FAblLst REAL,
    StL3FAblLst REAL,
    VarL3FAblLst REAL,
    RunChar2 INTEGER,
    CancelFlg INTEGER
);

-- ExpBaseAblLSTB2: written by code
--   AblCal03.vb:563 DELETE, :573 INSERT..SELECT
CREATE TABLE ExpBaseAblLSTB2 (
    Race TEXT,
    BLN INTEGER,
    HNO INTEGER,
    BaseAbl1Lst REAL,
    BaseAbl2Lst REAL
);

-- ExpBaseAblLST: written by code
--   AblCal03.vb:592 DELETE, :602 INSERT..SELECT
CREATE TABLE ExpBaseAblLST (
    Race TEXT,
    BLN INTEGER,
    HNO INTEGER,
    DataNumLst INTEGER,
    AvgOrderRateLst REAL,
    StOrderRateLst REAL,
    StAblLst REAL,
    VarAblLst REAL,
    AvgL3FAblLst REAL,
    StL3FAblLst REAL,
    VarL3FAblLst REAL,
    RunChar2 INTEGER,
    CancelFlg INTEGER,
    BaseAbl1Lst REAL,
    BaseAbl2Lst REAL
);

-- ExpAptitudeIndexB: written by code
--   AblCal03.vb:28 DELETE, :48 INSERT..SELECT
CREATE TABLE ExpAptitudeIndexB (
    Race TEXT,
    BLN INTEGER,
    [馬番] INTEGER,
    [馬名] TEXT,
    [データ数] INTEGER,
    FirstAbl REAL,
    LastAbl REAL,
    [勝負強さ] REAL,
    [近走上昇] REAL,
    [たたき良化] REAL,
    [レース間隔適性] REAL,
    [展開適性] REAL,
    [距離経験] REAL,
    [左右回り適性] REAL,
    [距離適性] REAL,
    [馬体重適性指数] REAL,
    [馬場状態適性] REAL,
    [天候適性] REAL,
    [負担重量適性] REAL,
    [馬番適性] REAL,
    [最大能力指数] REAL,
    [最小能力指数] REAL
);

-- ExpAptitudeIndex: written by code
--   AblCal03.vb:80 DELETE, :92 INSERT..SELECT, copied by INSERT INTO ResultIndex SELECT ExpAptitudeIndex.*
CREATE TABLE ExpAptitudeIndex (
    Race TEXT,
    BLN INTEGER,
    [馬番] INTEGER,
    [データ数] INTEGER,
    FirstAbl REAL,
    LastAbl REAL,
    [勝負強さ] REAL,
    [近走上昇] REAL,
    [たたき良化] REAL,
    [レース間隔適性] REAL,
    [展開適性] REAL,
    [距離経験] REAL,
    [左右回り適性] REAL,
    [距離適性] REAL,
    [馬体重適性指数] REAL,
    [馬場状態適性] REAL,
    [天候適性] REAL,
    [負担重量適性] REAL,
    [馬番適性] REAL,
    [最大能力指数] REAL,
    [最小能力指数] REAL,
    [距離実績] REAL,
    [距離区分実績] REAL,
    [季節実績] REAL,
    [開催場所実績] REAL
);

-- ResultIndex: written by code
--   CommonInitializeM + INSERT INTO ResultIndex SELECT ExpAptitudeIndex.* (MailTransForm.8.vb:297, ResultMenu.vb:271), must have ExpAptitudeIndex columns
CREATE TABLE ResultIndex (
    Race TEXT,
    BLN INTEGER,
    [馬番] INTEGER,
    [データ数] INTEGER,
    FirstAbl REAL,
    LastAbl REAL,
    [勝負強さ] REAL,
    [近走上昇] REAL,
    [たたき良化] REAL,
    [レース間隔適性] REAL,
    [展開適性] REAL,
    [距離経験] REAL,
    [左右回り適性] REAL,
    [距離適性] REAL,
    [馬体重適性指数] REAL,
    [馬場状態適性] REAL,
    [天候適性] REAL,
    [負担重量適性] REAL,
    [馬番適性] REAL,
    [最大能力指数] REAL,
    [最小能力指数] REAL,
    [距離実績] REAL,
    [距離区分実績] REAL,
    [季節実績] REAL,
    [開催場所実績] REAL
);

-- ExpRankMark: written by code
--   CommonInitializeM AblCal03.vb:284, INSERT VALUES AblCal03.vb:358, never read
CREATE TABLE ExpRankMark (
    RACE TEXT,
    BLN INTEGER,
    [馬券ランク] TEXT,
    [勝率ランク] TEXT
);

-- OddsWinB: written by code
--   INSERT OddsCalM.vb:70, CommonInitializeM (ExpTableInitializeM)
CREATE TABLE OddsWinB (
    RACE TEXT,
    HnoOdds INTEGER,
    TicketWin TEXT,
    OddsWin INTEGER
);

-- OddsWinBB: written by code
--   CommonInitializeM OddsCalM.vb:94, INSERT..SELECT OddsCalM.vb:96
CREATE TABLE OddsWinBB (
    RACE TEXT,
    HnoOdds INTEGER,
    TicketWin TEXT,
    OddsWin INTEGER
);

-- OddsWin: written by code
--   INSERT OddsCalM.vb:129/975, MailTransForm.5.vb:267, RaceMenuForm.3.vb:305, CommonInitializeM
CREATE TABLE OddsWin (
    RACE TEXT,
    HnoOdds INTEGER,
    TicketWin TEXT,
    OddsWin INTEGER
);

-- OddsWinB2: written by code
--   INSERT OddsCalM.vb:204
CREATE TABLE OddsWinB2 (
    RACE TEXT,
    HnoOdds INTEGER,
    TicketWin TEXT,
    OddsWin INTEGER
);

-- OddsWinBB2: written by code
--   CommonInitializeM OddsCalM.vb:293, INSERT..SELECT OddsCalM.vb:295
CREATE TABLE OddsWinBB2 (
    RACE TEXT,
    HnoOdds INTEGER,
    TicketWin TEXT,
    OddsWin INTEGER
);

-- OddsWin2: written by code
--   INSERT OddsCalM.vb:328/909
CREATE TABLE OddsWin2 (
    RACE TEXT,
    HnoOdds INTEGER,
    TicketWin TEXT,
    OddsWin INTEGER
);

-- OddsPl: written by code
--   INSERT OddsCalM.vb:227
CREATE TABLE OddsPl (
    RACE TEXT,
    TicketPl TEXT,
    OddsPlMin INTEGER,
    OddsPlMax INTEGER
);

-- OddsBq: written by code
--   INSERT OddsCalM.vb:262
CREATE TABLE OddsBq (
    RACE TEXT,
    TicketBq TEXT,
    OddsBq INTEGER
);

-- OddsQu: written by code
--   INSERT OddsCalM.vb:422
CREATE TABLE OddsQu (
    RACE TEXT,
    TicketQu TEXT,
    OddsQu INTEGER
);

-- OddsWd: written by code
--   INSERT OddsCalM.vb:513
CREATE TABLE OddsWd (
    RACE TEXT,
    TicketWd TEXT,
    OddsWdMin INTEGER,
    OddsWdMax INTEGER
);

-- OddsQw: written by code
--   INSERT OddsCalM.vb:604
CREATE TABLE OddsQw (
    RACE TEXT,
    TicketQw TEXT,
    OddsQw INTEGER
);

-- Odds3Q: written by code
--   INSERT OddsCalM.vb:704
CREATE TABLE Odds3Q (
    RACE TEXT,
    Ticket3Q TEXT,
    Odds3Q INTEGER
);

-- Odds3QW: written by code
--   INSERT OddsCalM.vb:813
CREATE TABLE Odds3QW (
    RACE TEXT,
    Ticket3QW TEXT,
    Odds3QW INTEGER
);

-- Probability01: written by code
--   INSERT ProbExpectCal.vb:184
CREATE TABLE Probability01 (
    RACE TEXT,
    BLN INTEGER,
    HNO INTEGER,
    Probability REAL
);

-- ProbabilityTotal: written by code
--   INSERT..SELECT..GROUP BY RaceMenuForm.3.vb:348, MailTransForm.5.vb:325
CREATE TABLE ProbabilityTotal (
    RACE TEXT,
    TotalProbability REAL
);

-- ProbabilityLst: written by code
--   INSERT..SELECT RaceMenuForm.3.vb:361, MailTransForm.5.vb:339
CREATE TABLE ProbabilityLst (
    RACE TEXT,
    BLN INTEGER,
    HNO INTEGER,
    Probability REAL,
    WinProbability REAL
);

-- Expectation01: written by code
--   INSERT..SELECT RaceMenuForm.3.vb:382, MailTransForm.5.vb:364
CREATE TABLE Expectation01 (
    RACE TEXT,
    BLN INTEGER,
    Expectation REAL
);

-- ProbOrderTable: written by code
--   INSERT ProbExpectCal.vb:303
CREATE TABLE ProbOrderTable (
    RACE TEXT,
    BLN INTEGER,
    ProbOrder INTEGER
);

-- ExpectOrderTable: written by code
--   INSERT ProbExpectCal.vb:372
CREATE TABLE ExpectOrderTable (
    RACE TEXT,
    BLN INTEGER,
    ExpectOrder INTEGER
);

-- ExpIndexOrderTable: written by code
--   INSERT ProbExpectCal.vb:489 (column BLN actually receives the horse number HNO, joined on ExpIndexMain.HNO = BLN)
CREATE TABLE ExpIndexOrderTable (
    RACE TEXT,
    BLN INTEGER,
    ExpIndexOrder INTEGER
);

-- ExpIndexWinOrderTable: written by code
--   INSERT ProbExpectCal.vb:558 (BLN holds HNO, as above)
CREATE TABLE ExpIndexWinOrderTable (
    RACE TEXT,
    BLN INTEGER,
    ExpIndexWinOrder INTEGER
);

-- LastTable: written by code
--   CommonInitializeM (ExpTableInitializeM), INSERT 46 cols MailTransForm.7.vb:285
CREATE TABLE LastTable (
    RACE TEXT,
    HTIME TEXT,
    YEAR INTEGER,
    Month INTEGER,
    Day INTEGER,
    TRNA INTEGER,
    TRNAJ TEXT,
    RaceNo INTEGER,
    HONDAI TEXT,
    GRADEJ TEXT,
    DG INTEGER,
    DGJ TEXT,
    KYORI INTEGER,
    TRACKJ TEXT,
    SHUBETUJ TEXT,
    TOUSUU INTEGER,
    CondGrcd INTEGER,
    CondWeather INTEGER,
    CondHno INTEGER,
    Tenkai INTEGER,
    BLN INTEGER,
    [馬券ランク] TEXT,
    [勝率ランク] TEXT,
    NoDatFlg INTEGER,
    DataNum INTEGER,
    BNO INTEGER,
    HNO INTEGER,
    HNAME TEXT,
    MF INTEGER,
    MFKanji TEXT,
    HAGE INTEGER,
    JockeyWeight REAL,
    JNO INTEGER,
    TRNO INTEGER,
    KISKANJI TEXT,
    CHOKANJI TEXT,
    RunChar2 INTEGER,
    BaseAbl2Lst REAL,
    AvgL3FAblLst REAL,
    Probability REAL,
    ProbOrder INTEGER,
    Expectation REAL,
    ExpectOrder INTEGER,
    AvgOrderRateLst REAL,
    Odds REAL,
    OddsGetTime TEXT
);

-- LastTableStock: written by code
--   INSERT INTO LastTableStock SELECT LastTable.* (RaceMenuForm.5.vb:673, MailTransForm.8.vb:120), ADODB row .Delete (RaceMenuForm.6.vb:49, MailTransForm.6.vb:182)
CREATE TABLE LastTableStock (
    RACE TEXT,
    HTIME TEXT,
    YEAR INTEGER,
    Month INTEGER,
    Day INTEGER,
    TRNA INTEGER,
    TRNAJ TEXT,
    RaceNo INTEGER,
    HONDAI TEXT,
    GRADEJ TEXT,
    DG INTEGER,
    DGJ TEXT,
    KYORI INTEGER,
    TRACKJ TEXT,
    SHUBETUJ TEXT,
    TOUSUU INTEGER,
    CondGrcd INTEGER,
    CondWeather INTEGER,
    CondHno INTEGER,
    Tenkai INTEGER,
    BLN INTEGER,
    [馬券ランク] TEXT,
    [勝率ランク] TEXT,
    NoDatFlg INTEGER,
    DataNum INTEGER,
    BNO INTEGER,
    HNO INTEGER,
    HNAME TEXT,
    MF INTEGER,
    MFKanji TEXT,
    HAGE INTEGER,
    JockeyWeight REAL,
    JNO INTEGER,
    TRNO INTEGER,
    KISKANJI TEXT,
    CHOKANJI TEXT,
    RunChar2 INTEGER,
    BaseAbl2Lst REAL,
    AvgL3FAblLst REAL,
    Probability REAL,
    ProbOrder INTEGER,
    Expectation REAL,
    ExpectOrder INTEGER,
    AvgOrderRateLst REAL,
    Odds REAL,
    OddsGetTime TEXT
);

-- ExpIndex: written by code
--   DELETE MailTransForm.7.vb:376, RaceMenuForm.4.vb:74, INSERT MailTransForm.8.vb:176, RaceMenuForm.6.vb:267
CREATE TABLE ExpIndex (
    RACE TEXT,
    HNO INTEGER,
    BLN INTEGER,
    ExpIndex INTEGER,
    ExpIndexWin INTEGER
);

-- ExpIndexStock: written by code
--   INSERT INTO ExpIndexStock SELECT ExpIndex.* (RaceMenuForm.5.vb:695, MailTransForm.8.vb:94), ADODB row .Delete
CREATE TABLE ExpIndexStock (
    RACE TEXT,
    HNO INTEGER,
    BLN INTEGER,
    ExpIndex INTEGER,
    ExpIndexWin INTEGER
);

-- AvgDataNum: written by code
--   DELETE+INSERT..SELECT Avg/Var RaceMenuForm.4.vb:54/62, MailTransForm.7.vb:359/363
CREATE TABLE AvgDataNum (
    RACE TEXT,
    AvgDataNum REAL,
    VarAbl REAL
);

-- ResultTable: written by code
--   DELETE+INSERT..SELECT..GROUP BY RaceMenuForm.3.vb:437/445, MailTransForm.5.vb:420/426
CREATE TABLE ResultTable (
    RaNo TEXT,
    TotalNoDatFlg INTEGER,
    YEAR INTEGER,
    Month INTEGER,
    Day INTEGER,
    TRNA INTEGER,
    TRNAJ TEXT,
    RaceNo INTEGER,
    HONDAI TEXT,
    GRADEJ TEXT,
    DGJ TEXT,
    KYORI INTEGER,
    TRACKJ TEXT,
    SHUBETUJ TEXT,
    TOUSUU INTEGER
);

-- EntryRaceDate: written by code
--   DELETE+INSERT..SELECT Min/Max RaceMenuForm.4.vb:257/264, MailTransForm.5.vb:540/545
CREATE TABLE EntryRaceDate (
    MinYear INTEGER,
    MinMonth INTEGER,
    MinDay INTEGER,
    MaxYear INTEGER,
    MaxMonth INTEGER,
    MaxDay INTEGER
);

-- ResultMain: make-table: dropped and recreated by SELECT ... INTO, pre-created here so readers work before the first run
--   DROP + SELECT LastTable.* INTO ResultMain (MailTransForm.8.vb:243/256, ResultMenu.vb:177/192/198) -> same columns as LastTable
CREATE TABLE ResultMain (
    RACE TEXT,
    HTIME TEXT,
    YEAR INTEGER,
    Month INTEGER,
    Day INTEGER,
    TRNA INTEGER,
    TRNAJ TEXT,
    RaceNo INTEGER,
    HONDAI TEXT,
    GRADEJ TEXT,
    DG INTEGER,
    DGJ TEXT,
    KYORI INTEGER,
    TRACKJ TEXT,
    SHUBETUJ TEXT,
    TOUSUU INTEGER,
    CondGrcd INTEGER,
    CondWeather INTEGER,
    CondHno INTEGER,
    Tenkai INTEGER,
    BLN INTEGER,
    [馬券ランク] TEXT,
    [勝率ランク] TEXT,
    NoDatFlg INTEGER,
    DataNum INTEGER,
    BNO INTEGER,
    HNO INTEGER,
    HNAME TEXT,
    MF INTEGER,
    MFKanji TEXT,
    HAGE INTEGER,
    JockeyWeight REAL,
    JNO INTEGER,
    TRNO INTEGER,
    KISKANJI TEXT,
    CHOKANJI TEXT,
    RunChar2 INTEGER,
    BaseAbl2Lst REAL,
    AvgL3FAblLst REAL,
    Probability REAL,
    ProbOrder INTEGER,
    Expectation REAL,
    ExpectOrder INTEGER,
    AvgOrderRateLst REAL,
    Odds REAL,
    OddsGetTime TEXT
);

-- ExpIndexMain: make-table: dropped and recreated by SELECT ... INTO, pre-created here so readers work before the first run
--   DROP + SELECT ... INTO ExpIndexMain (MailTransForm.8.vb:268/277, ResultMenu.vb:222/234/246)
CREATE TABLE ExpIndexMain (
    RACE TEXT,
    YEAR INTEGER,
    Month INTEGER,
    Day INTEGER,
    TRNAJ TEXT,
    RaceNo INTEGER,
    HONDAI TEXT,
    BNO INTEGER,
    HNO INTEGER,
    HNAME TEXT,
    ExpIndex INTEGER,
    ExpIndexWin INTEGER,
    WinOdds REAL,
    Probability REAL,
    ProbOrder INTEGER,
    Expectation REAL,
    ExpectOrder INTEGER,
    NoDatFlg INTEGER,
    DataNum INTEGER
);

-- ResultPastData: make-table: dropped and recreated by SELECT ... INTO, pre-created here so readers work before the first run
--   DROP + SELECT ResultMain.<16 cols>, ExpPastData.*, ３Ｆタイム AS L3FTime, ３Ｆ能力 AS L3FAbl INTO ResultPastData (MailTransForm.8.vb:312/321, ResultMenu.vb:284/294)
CREATE TABLE ResultPastData (
    YEAR INTEGER,
    Month INTEGER,
    Day INTEGER,
    TRNAJ TEXT,
    RaceNo INTEGER,
    HONDAI TEXT,
    GRADEJ TEXT,
    DGJ TEXT,
    KYORI INTEGER,
    TRACKJ TEXT,
    SHUBETUJ TEXT,
    TOUSUU INTEGER,
    CondGrcd INTEGER,
    CondWeather INTEGER,
    CondHno INTEGER,
    Tenkai INTEGER,
    RACE TEXT,
    [血統番号] INTEGER,
    [馬番] INTEGER,
    [性別] INTEGER,
    [レース番号] TEXT,
    [場所] INTEGER,
    [年] INTEGER,
    [月日] TEXT,
    [期日] REAL,
    [距離] INTEGER,
    [距離区分] INTEGER,
    [種別] INTEGER,
    TRACK INTEGER,
    [芝ダート] INTEGER,
    [グレード] TEXT,
    [馬状] INTEGER,
    [馬場状態] INTEGER,
    [天候] INTEGER,
    [頭数] INTEGER,
    HNO INTEGER,
    [馬番比] REAL,
    BNO INTEGER,
    [着順] INTEGER,
    [着順2] INTEGER,
    [着順比] REAL,
    [着順比2] REAL,
    [事故] INTEGER,
    [着差] TEXT,
    [タイム] INTEGER,
    [斤量] REAL,
    [馬体重] INTEGER,
    [３Ｆタイム] INTEGER,
    [人気] INTEGER,
    [単勝] REAL,
    [能力タイム] REAL,
    [能力１] REAL,
    [能力２] REAL,
    [３Ｆ能力] REAL,
    Cord TEXT,
    JNO INTEGER,
    TRNO INTEGER,
    JOUKENCLASS INTEGER,
    L3FTime INTEGER,
    L3FAbl REAL
);

-- TicketChoice3: written by code
--   CommonInitializeM2 TicketChice.2.vb:345, INSERT 42 cols TicketChice.2.vb:387
CREATE TABLE TicketChoice3 (
    RACE TEXT,
    Dager1 TEXT,
    Dager2 TEXT,
    Dager3 TEXT,
    SpecialTip1 TEXT,
    SpecialTip2 TEXT,
    WinTip1 TEXT,
    WinTip2 TEXT,
    WinTip3 TEXT,
    WinTip4 TEXT,
    WinTip1L1 TEXT,
    WinTip2L1 TEXT,
    WinTip3L1 TEXT,
    WinTip4L1 TEXT,
    WinSafe1 TEXT,
    WinSafe2 TEXT,
    WinSafe3 TEXT,
    WinTip1L2 TEXT,
    WinHit1 TEXT,
    WinHit2 TEXT,
    WinHit3 TEXT,
    WinHot1P2 TEXT,
    WinHot2P2 TEXT,
    QuTck1 TEXT,
    QuTck2 TEXT,
    QuTck3 TEXT,
    QuTck4 TEXT,
    QuTck5 TEXT,
    QuTck6 TEXT,
    QuHotTc1 TEXT,
    QuHotTc2 TEXT,
    QuHotTc3 TEXT,
    QuHotTc4 TEXT,
    QuHotTc5 TEXT,
    QuHotTc6 TEXT,
    QuHitTc1 TEXT,
    QuHitTc2 TEXT,
    QuHitTc3 TEXT,
    QuHitTc4 TEXT,
    QuHitTc5 TEXT,
    QuHitTc6 TEXT,
    HONDAI TEXT
);

-- TicketChoicePelveBex: written by code
--   CommonInitializeM2 TicketChice.vb:516, INSERT literal VALUES TicketChice.vb:521
CREATE TABLE TicketChoicePelveBex (
    RACE TEXT,
    TcRcmdACount INTEGER,
    TcRcmdBCount INTEGER,
    TcRcmdCCount INTEGER,
    TcRcmdDCount INTEGER,
    TcDgrsCount INTEGER,
    TcRcmdA1 TEXT,
    TcRcmdA2 TEXT,
    TcRcmdA3 TEXT,
    TcRcmdA4 TEXT,
    TcRcmdB1 TEXT,
    TcRcmdB2 TEXT,
    TcRcmdB3 TEXT,
    TcRcmdB4 TEXT,
    TcRcmdB5 TEXT,
    TcRcmdB6 TEXT,
    TcRcmdC1 TEXT,
    TcRcmdC2 TEXT,
    TcRcmdC3 TEXT,
    TcRcmdC4 TEXT,
    TcRcmdC5 TEXT,
    TcRcmdC6 TEXT,
    TcRcmdD1 TEXT,
    TcRcmdD2 TEXT,
    TcRcmdD3 TEXT,
    TcRcmdD4 TEXT,
    TcRcmdD5 TEXT,
    TcRcmdD6 TEXT,
    TcDgrs1 TEXT,
    TcDgrs2 TEXT,
    TcDgrs3 TEXT,
    TcHit1 TEXT,
    TcHit2 TEXT,
    TcHit3 TEXT,
    TcHit4 TEXT,
    TcHit5 TEXT,
    TcHit6 TEXT,
    MyYear INTEGER,
    MyMonth INTEGER,
    MyDay INTEGER,
    TrnaJ TEXT,
    RaceNo INTEGER,
    HONDAI TEXT
);

-- NowBloodTable: written by code
--   CommonInitializeM BloodForm.vb:157, INSERT BloodForm.vb:222, never read
CREATE TABLE NowBloodTable (
    RACE TEXT,
    HNO INTEGER,
    KettoNum INTEGER,
    HName TEXT,
    Ketto3No0 INTEGER,
    Ketto3Name0 TEXT,
    Ketto3No1 INTEGER,
    Ketto3Name1 TEXT,
    Ketto3No2 INTEGER,
    Ketto3Name2 TEXT,
    Ketto3No3 INTEGER,
    Ketto3Name3 TEXT,
    Ketto3No4 INTEGER,
    Ketto3Name4 TEXT,
    Ketto3No5 INTEGER,
    Ketto3Name5 TEXT
);

-- MailRaceList: written by code
--   CommonInitializeM MailTransForm.vb:50, INSERT MailTransForm.vb:224 (params OleDbType.VarWChar), ADODB .Delete MailTransForm.vb:328
CREATE TABLE MailRaceList (
    EntryNo INTEGER,
    Race TEXT,
    MailTime TEXT
);

-- MailReqTab: written by code
--   CommonInitializeM2(MailReqTab,ProbFlg) MailReq.vb:232, INSERT 25 cols MailReq.vb:351
CREATE TABLE MailReqTab (
    SMTPAdd TEXT,
    FromAdd TEXT,
    ToAdd TEXT,
    ProbFlg INTEGER,
    ExpFlg INTEGER,
    ExpIndexFlgP INTEGER,
    ExpIndexFlgW INTEGER,
    MaxOrder INTEGER,
    HNeme INTEGER,
    FavFlg INTEGER,
    HeightFlg INTEGER,
    JockeyFlg INTEGER,
    TranerFlg INTEGER,
    OddsFlg INTEGER,
    AblTimeFlg INTEGER,
    L3FTimeFlg INTEGER,
    TicketRankFlg INTEGER,
    ProbOrderFlg INTEGER,
    ExpOrderFlg INTEGER,
    ConditionFlg INTEGER,
    TcExpFlg INTEGER,
    TcHitFlg INTEGER,
    TcPopFlg INTEGER,
    TcHotFlg INTEGER,
    TcPelveBexFlg INTEGER
);

-- CoEfTable: the 22 weights. No code inserts into it: it is read (AblCal01.vb:80/149, CoefficientF.vb:534)
--   and updated in place through ADODB (CoefficientF.vb:204-261), always the row ID = 1, which ships below
CREATE TABLE CoEfTable (
    ID INTEGER,
    CoEf01 INTEGER,
    CoEf02 INTEGER,
    CoEf03 INTEGER,
    CoEf04 INTEGER,
    CoEf05 INTEGER,
    CoEf06 INTEGER,
    CoEf07 INTEGER,
    CoEf08 INTEGER,
    CoEf09 INTEGER,
    CoEf10 INTEGER,
    CoEf11 INTEGER,
    CoEf12 INTEGER,
    CoEf13 INTEGER,
    CoEf14 INTEGER,
    CoEf15 INTEGER,
    CoEf16 INTEGER,
    CoEf17 INTEGER,
    CoEf18 INTEGER,
    CoEf19 INTEGER,
    CoEf20 INTEGER,
    CoEf21 INTEGER,
    CoEf22 INTEGER
);
-- the one row the code reads and updates: ID = 1, every weight 5 (the value the reset in CoefficientF writes)
INSERT INTO CoEfTable VALUES (1, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5);

-- CodeTrna: supplied data: no code writes it, it ships empty
--   racecourse master, only TRNAJ is read (ConditionF.vb:64/81, RaceMenuForm.2.vb:100/125)
CREATE TABLE CodeTrna (
    TRNAJ TEXT
);

-- RaceRa: supplied data: no code writes it, it ships empty
--   this-week race list (RaceMenuForm.2.vb:163, MailTransForm.vb:65, MailTransForm.5.vb:155, MailTransForm.7.vb:61, RaceMenuForm.3.vb:98, RaceMenuForm.4.vb:264)
--   SelectFlg is Yes/No: -1 for a chosen race (compared with -1), 0 otherwise. HTIME is HHMM text, sliced with Mid
CREATE TABLE RaceRa (
    RACE TEXT,
    HTIME TEXT,
    YEAR INTEGER,
    Month INTEGER,
    Day INTEGER,
    TRNA INTEGER,
    TRNAJ TEXT,
    RaceNo INTEGER,
    HONDAI TEXT,
    GRADEJ TEXT,
    DG INTEGER,
    DGJ TEXT,
    KYORI INTEGER,
    TRACKJ TEXT,
    SHUBETUJ TEXT,
    TOUSUU INTEGER,
    [予想展開] INTEGER,
    SelectFlg INTEGER,
    TotalNoDatFlg INTEGER
);

-- JVDRaceRa: supplied data: no code writes it, it ships empty
--   race header (ConditionF.vb:1223, RaceMenuForm.3.vb:445, MailTransForm.5.vb:426), HTIME HHMM and TSUKIHI MMDD as text
CREATE TABLE JVDRaceRa (
    RACE TEXT,
    HTIME TEXT,
    YEAR INTEGER,
    TSUKIHI TEXT,
    DG INTEGER
);

-- JVDRaceRa2: supplied data: no code writes it, it ships empty
--   race header, derived codes (ConditionF.vb:1223, AblCal02.vb:197)
CREATE TABLE JVDRaceRa2 (
    RACE TEXT,
    Trna INTEGER,
    TrnaJ TEXT,
    DGJ TEXT,
    BABA2 INTEGER
);

-- JVDRaceSe: supplied data: no code writes it, it ships empty
--   runners (RaceMenuForm.3.vb:98, MailTransForm.5.vb:88, MailTransForm.7.vb:126, AblCal03.vb:48, OddsCalM.vb:953)
--   JWT is the carried weight in tenths of a kg (MailTransForm.7.vb:126 reads [JWT]/10)
CREATE TABLE JVDRaceSe (
    RACE TEXT,
    BLN INTEGER,
    BNO INTEGER,
    HNO INTEGER,
    HNAME TEXT,
    MF INTEGER,
    HAGE INTEGER,
    JWT INTEGER,
    JNO INTEGER,
    TRNO INTEGER
);

-- JVDKisi: supplied data: no code writes it, it ships empty
--   jockey master (MailTransForm.7.vb:158), same table also read from HTSource.MDB
CREATE TABLE JVDKisi (
    KISCODE INTEGER,
    KISKANJI TEXT
);

-- JVDChok: supplied data: no code writes it, it ships empty
--   trainer master (MailTransForm.7.vb:173), same table also read from HTSource.MDB
CREATE TABLE JVDChok (
    CHOCODE INTEGER,
    CHOKANJI TEXT
);

-- ExpPastData: supplied data: no code writes it, it ships empty
--   past performances of this week runners (MailTransForm.8.vb:321, ResultMenu.vb:294)
--   血統番号 is the BLN of the runner, タイム is in tenths of a second (PastRaceForm.vb:302), 月日 is MMDD text
CREATE TABLE ExpPastData (
    RACE TEXT,
    [血統番号] INTEGER,
    [馬番] INTEGER,
    [性別] INTEGER,
    [レース番号] TEXT,
    [場所] INTEGER,
    [年] INTEGER,
    [月日] TEXT,
    [期日] REAL,
    [距離] INTEGER,
    [距離区分] INTEGER,
    [種別] INTEGER,
    TRACK INTEGER,
    [芝ダート] INTEGER,
    [グレード] TEXT,
    [馬状] INTEGER,
    [馬場状態] INTEGER,
    [天候] INTEGER,
    [頭数] INTEGER,
    HNO INTEGER,
    [馬番比] REAL,
    BNO INTEGER,
    [着順] INTEGER,
    [着順2] INTEGER,
    [着順比] REAL,
    [着順比2] REAL,
    [事故] INTEGER,
    [着差] TEXT,
    [タイム] INTEGER,
    [斤量] REAL,
    [馬体重] INTEGER,
    [３Ｆタイム] INTEGER,
    [人気] INTEGER,
    [単勝] REAL,
    [能力タイム] REAL,
    [能力１] REAL,
    [能力２] REAL,
    [３Ｆ能力] REAL,
    Cord TEXT,
    JNO INTEGER,
    TRNO INTEGER,
    JOUKENCLASS INTEGER
);

-- ExpBaseAbl01: supplied data: no code writes it, it ships empty
--   per-runner base ability statistics (AblCal03.vb:48, :538). AvgAbl/AvgAbl2/MinAbl/MaxAbl are named
--   unqualified in AblCal03.vb:55-65, so they are in exactly one of the joined tables: this one
CREATE TABLE ExpBaseAbl01 (
    RACE TEXT,
    BLN INTEGER,
    RunChar2 INTEGER,
    DataNum INTEGER,
    AvgOrderRate REAL,
    StOrderRate REAL,
    StAbl REAL,
    VarAbl REAL,
    AvgL3FAbl REAL,
    StL3FAbl REAL,
    VarL3FAbl REAL,
    AvgAbl REAL,
    AvgAbl2 REAL,
    MinAbl REAL,
    MaxAbl REAL
);

-- ExpAblCalLST: supplied data: no code writes it, it ships empty
--   per-runner ability factors (AblCal03.vb:48, :145, MailTransForm.7.vb:208), must NOT contain GrcdAbl/WeatherAbl/HnoAbl (unqualified [GrcdAbl] in AblCal03.vb:48 would be ambiguous)
CREATE TABLE ExpAblCalLST (
    Race TEXT,
    BLN INTEGER,
    BaseAbl REAL,
    NowadaysAbl1 REAL,
    NowadaysAbl2 REAL,
    NowadaysAbl3 REAL,
    TatakiAbl REAL,
    IntervalAbl REAL,
    TenkaiAbl REAL,
    DistanceExpAbl REAL,
    TrackDirectAbl REAL,
    DistanceAbl REAL,
    JwtAbl REAL,
    KisiAbl REAL,
    ChokAbl REAL,
    TeppouAblEh REAL,
    IntervalAblEh REAL,
    TatakiAblEh REAL,
    NoDatFlg INTEGER
);

-- AptitudeTable: supplied data: no code writes it, it ships empty
--   per-runner same-distance/season/track aptitude (AblCal03.vb:92, :145), unqualified [BaseAbl] in AblCal03.vb:92 resolves here
CREATE TABLE AptitudeTable (
    Race TEXT,
    BLN INTEGER,
    BaseAbl REAL,
    SameDistanceAbl REAL,
    SameSeasonAbl REAL,
    SameTrackAbl REAL,
    SameDistanceGroupAbl REAL,
    DataNumDistance INTEGER,
    DataNumSeason INTEGER,
    DataNumTrackName INTEGER,
    DataNumDistanceGroup INTEGER
);

-- AptitudeGroundCLST: supplied data: no code writes it, it ships empty
--   per-runner going regression (AblCal02.vb:42)
CREATE TABLE AptitudeGroundCLST (
    RACE TEXT,
    BLN INTEGER,
    AvgGRCD REAL,
    [Ｙ切片] REAL,
    [傾き] REAL
);

-- AptitudeWeatherLST: supplied data: no code writes it, it ships empty
--   per-runner weather regression (AblCal02.vb:121)
CREATE TABLE AptitudeWeatherLST (
    RACE TEXT,
    BLN INTEGER,
    AvgWeather REAL,
    [Ｙ切片S] REAL,
    [傾きS] REAL
);

-- 馬番の影響データ表: supplied data: no code writes it, it ships empty
--   draw-bias coefficient lookup (AblCal02.vb:197), joined on 芝／ダート=ConditionTable.DG, 場所=TRNANo/JVDRaceRa2.Trna, 馬場状態=JVDRaceRa2.BABA2
CREATE TABLE [馬番の影響データ表] (
    [芝／ダート] INTEGER,
    [場所] INTEGER,
    [馬場状態] INTEGER,
    [平均馬番] REAL,
    A2 REAL,
    B2 REAL,
    C2 REAL
);

-- LastTableKeep: supplied data: no code inserts into it, it ships empty, only read and row-deleted
--   only read (MenuDraw.vb:119, PastResultDelete.vb:213, MainForm's kept list: LastTableKeep.* INTO ResultMain) and row-deleted by
--   ADODB (PastResultDelete.vb:57-74), never inserted; a kept race's LastTable rows, so LastTable's columns
CREATE TABLE LastTableKeep (
    RACE TEXT,
    HTIME TEXT,
    YEAR INTEGER,
    Month INTEGER,
    Day INTEGER,
    TRNA INTEGER,
    TRNAJ TEXT,
    RaceNo INTEGER,
    HONDAI TEXT,
    GRADEJ TEXT,
    DG INTEGER,
    DGJ TEXT,
    KYORI INTEGER,
    TRACKJ TEXT,
    SHUBETUJ TEXT,
    TOUSUU INTEGER,
    CondGrcd INTEGER,
    CondWeather INTEGER,
    CondHno INTEGER,
    Tenkai INTEGER,
    BLN INTEGER,
    [馬券ランク] TEXT,
    [勝率ランク] TEXT,
    NoDatFlg INTEGER,
    DataNum INTEGER,
    BNO INTEGER,
    HNO INTEGER,
    HNAME TEXT,
    MF INTEGER,
    MFKanji TEXT,
    HAGE INTEGER,
    JockeyWeight REAL,
    JNO INTEGER,
    TRNO INTEGER,
    KISKANJI TEXT,
    CHOKANJI TEXT,
    RunChar2 INTEGER,
    BaseAbl2Lst REAL,
    AvgL3FAblLst REAL,
    Probability REAL,
    ProbOrder INTEGER,
    Expectation REAL,
    ExpectOrder INTEGER,
    AvgOrderRateLst REAL,
    Odds REAL,
    OddsGetTime TEXT
);

-- ExpIndexKeep: supplied data: no code inserts into it, it ships empty, only read and row-deleted
--   row-deleted by ADODB (PastResultDelete.vb:82-92), read by MainForm's kept list into ExpIndexMain, never inserted;
--   a kept race's ExpIndexStock rows, so ExpIndexStock's columns
CREATE TABLE ExpIndexKeep (
    RACE TEXT,
    HNO INTEGER,
    BLN INTEGER,
    ExpIndex INTEGER,
    ExpIndexWin INTEGER
);
