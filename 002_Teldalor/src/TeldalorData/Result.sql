-- Tables and first rows of TeldalorData\Result.teldalor (SQLite dialect; the OleDb layer runs this
-- file when the database file does not exist yet).
-- Unit codes: 1 mg/dL, 2 mmol/L, 4 umol/L, 8 g/dL, 16 %, 32 mmHg, 128 C, 256 F, 512 cm, 1024 ft/in,
-- 2048 kg, 4096 lb. Show masks: MPShow bit n = measure n (0 glucose, 1 ketone, 2 CHOL, 3 UA,
-- 4 lactate, 5 Hb, 6 HCT), BPShow bit 0 = blood pressure, IRTShow bit 0 = temperature.
-- Dates are 'yyyy/MM/dd' and times 'HH:mm' text; targets are kept in mg/dL, mmol/L, g/dL, %, mmHg, bpm
-- and C.

CREATE TABLE SoftwareSetting (
  InitialLang INTEGER NOT NULL,
  Default_HeightUnit INTEGER NOT NULL, Default_WeightUnit INTEGER NOT NULL,
  Default_GlucoseUnit INTEGER NOT NULL, Default_KetoneUnit INTEGER NOT NULL,
  Default_CHOLUnit INTEGER NOT NULL, Default_UAUnit INTEGER NOT NULL,
  Default_LactateUnit INTEGER NOT NULL, Default_HbUnit INTEGER NOT NULL,
  Default_HCTUnit INTEGER NOT NULL, Default_BPUnit INTEGER NOT NULL, Default_IRTUnit INTEGER NOT NULL,
  MPShow INTEGER NOT NULL, BPShow INTEGER NOT NULL, IRTShow INTEGER NOT NULL,
  Support_HeightUnit INTEGER NOT NULL, Support_WeightUnit INTEGER NOT NULL,
  Support_GlucoseUnit INTEGER NOT NULL, Support_KetoneUnit INTEGER NOT NULL,
  Support_CHOLUnit INTEGER NOT NULL, Support_UAUnit INTEGER NOT NULL,
  Support_LactateUnit INTEGER NOT NULL, Support_HbUnit INTEGER NOT NULL,
  Support_HCTUnit INTEGER NOT NULL, Support_BPUnit INTEGER NOT NULL, Support_IRTUnit INTEGER NOT NULL
);

CREATE TABLE LanguageName (
  AutoNo INTEGER PRIMARY KEY,
  LangResName VARCHAR(20) NOT NULL
);

-- MPShow/BPShow/IRTShow: what the meter measures; UpdateTime/ClearData: 1 when the meter takes
-- the command; BPRound/IRTRound: decimals shown for its readings.
CREATE TABLE MeterInfo (
  AutoNo INTEGER PRIMARY KEY,
  MeterName VARCHAR(50) NOT NULL,
  MeterID VARCHAR(20) NOT NULL,
  UserNo INTEGER NOT NULL,
  MPShow INTEGER NOT NULL, BPShow INTEGER NOT NULL, IRTShow INTEGER NOT NULL,
  UpdateTime INTEGER NOT NULL, ClearData INTEGER NOT NULL,
  BPRound INTEGER NOT NULL, IRTRound INTEGER NOT NULL
);

CREATE TABLE UserProfile (
  UserNo INTEGER PRIMARY KEY AUTOINCREMENT,
  UserID VARCHAR(20) NOT NULL, UserName VARCHAR(50) NOT NULL,
  Birthday VARCHAR(10) NOT NULL, Gender VARCHAR(1) NOT NULL,
  Height DOUBLE NOT NULL, Weight DOUBLE NOT NULL,
  LanguageNo INTEGER NOT NULL,
  HeightUnit INTEGER NOT NULL, WeightUnit INTEGER NOT NULL,
  GlucoseUnit INTEGER NOT NULL, KetoneUnit INTEGER NOT NULL, CHOLUnit INTEGER NOT NULL,
  UAUnit INTEGER NOT NULL, LactateUnit INTEGER NOT NULL, HbUnit INTEGER NOT NULL,
  HCTUnit INTEGER NOT NULL, BPUnit INTEGER NOT NULL, IRTUnit INTEGER NOT NULL,
  MeterNo INTEGER NOT NULL, MeterUserNo VARCHAR(2) NOT NULL, ConWay VARCHAR(1) NOT NULL,
  MeterComPort INTEGER NOT NULL, MeterBLEMAC VARCHAR(32) NOT NULL,
  SlotTime1 VARCHAR(5) NOT NULL, SlotTime2 VARCHAR(5) NOT NULL, SlotTime3 VARCHAR(5) NOT NULL,
  SlotTime4 VARCHAR(5) NOT NULL, SlotTime5 VARCHAR(5) NOT NULL, SlotTime6 VARCHAR(5) NOT NULL,
  SlotTime7 VARCHAR(5) NOT NULL,
  -- a new profile starts with these targets (the add-user dialog asks for none)
  GlucoseLower DOUBLE NOT NULL DEFAULT 70, GlucoseUpper DOUBLE NOT NULL DEFAULT 180,
  KetoneLower DOUBLE NOT NULL DEFAULT 0, KetoneUpper DOUBLE NOT NULL DEFAULT 0.6,
  CHOLLower DOUBLE NOT NULL DEFAULT 0, CHOLUpper DOUBLE NOT NULL DEFAULT 200,
  UALower DOUBLE NOT NULL DEFAULT 0, UAUpper DOUBLE NOT NULL DEFAULT 7,
  LactateLower DOUBLE NOT NULL DEFAULT 0, LactateUpper DOUBLE NOT NULL DEFAULT 2,
  HbLower DOUBLE NOT NULL DEFAULT 12, HbUpper DOUBLE NOT NULL DEFAULT 16,
  HCTLower DOUBLE NOT NULL DEFAULT 35, HCTUpper DOUBLE NOT NULL DEFAULT 50,
  IRTLower DOUBLE NOT NULL DEFAULT 36, IRTUpper DOUBLE NOT NULL DEFAULT 37.5,
  SysLower DOUBLE NOT NULL DEFAULT 90, SysUpper DOUBLE NOT NULL DEFAULT 140,
  DiaLower DOUBLE NOT NULL DEFAULT 60, DiaUpper DOUBLE NOT NULL DEFAULT 90,
  PulseLower DOUBLE NOT NULL DEFAULT 60, PulseUpper DOUBLE NOT NULL DEFAULT 100
);

-- PParasType 0 glucose, 1 blood pressure, 2 temperature (values in tenths of C), 3 glucose 2in1;
-- PParasSubType is the meter's parameter code; PMeterSlotType 0 Gen, 1 AC, 2 PC, 3 QC;
-- status 0 value, 1 Lo, 2 Hi, 3 none.
CREATE TABLE MResult (
  AutoNo INTEGER PRIMARY KEY AUTOINCREMENT,
  UserNo INTEGER NOT NULL, MeterNo INTEGER NOT NULL,
  MDate VARCHAR(10) NOT NULL, MTime VARCHAR(5) NOT NULL,
  PParasType INTEGER NOT NULL, PParasSubType INTEGER NOT NULL,
  PValue1 DOUBLE NOT NULL, PValue2 DOUBLE NOT NULL, PValue3 DOUBLE NOT NULL,
  PMeterSlotType INTEGER NOT NULL, PAPSlot INTEGER NOT NULL,
  SMPType INTEGER NOT NULL, SValue1 DOUBLE NOT NULL,
  PMeasuredStatus INTEGER NOT NULL, SMeasuredStatus INTEGER NOT NULL,
  Note VARCHAR(255) NOT NULL, SaveDTime VARCHAR(19) NOT NULL
);

INSERT INTO SoftwareSetting VALUES (1, 512, 2048, 1, 2, 1, 1, 2, 8, 16, 32, 128, 3, 1, 1,
  1536, 6144, 3, 2, 3, 5, 2, 8, 16, 32, 384);

INSERT INTO LanguageName VALUES (1, 'en-US');

INSERT INTO MeterInfo VALUES (1, 'Glucose meter 4238 (Bluetooth)', 'TD4238', 1, 1, 0, 0, 1, 1, 0, 0);
INSERT INTO MeterInfo VALUES (2, 'Glucose meter 4243 (cable)', 'TD4243', 1, 1, 0, 0, 1, 1, 0, 0);
INSERT INTO MeterInfo VALUES (3, 'Glucose and blood pressure meter 3261 (Bluetooth)', 'TD3261', 2, 1, 1, 0, 1, 1, 0, 0);
INSERT INTO MeterInfo VALUES (4, 'Blood pressure monitor 3128 (Bluetooth)', 'TD3128', 1, 0, 1, 0, 1, 1, 0, 0);
INSERT INTO MeterInfo VALUES (5, 'Thermometer 1261 (Bluetooth)', 'TD1261', 1, 0, 0, 1, 1, 1, 0, 1);
