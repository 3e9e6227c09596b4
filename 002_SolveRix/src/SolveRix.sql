-- SolveRix.dat as text: tables and seed rows. Built with: sqlite3 SolveRix.dat < SolveRix.sql
-- Dates are DATETIME holding 'yyyy-MM-dd HH:mm:ss' text (see stubs/Jet); codes are TEXT, so leading zeros stay; DOUBLE (not REAL, read as Single) for hours.
CREATE TABLE BMT001 (USER_CD TEXT NOT NULL PRIMARY KEY, DEL_FLG INTEGER NOT NULL DEFAULT 0, DEL_DT DATETIME,
  UPDT_DT DATETIME, UPDT_USER TEXT, ISRT_DT DATETIME, ISRT_USER TEXT, USER_NM TEXT, USER_NM_KANA TEXT,
  PSWD TEXT, PSWD_UPDT_DT DATETIME, SECTION_CD TEXT, OUT_ORDER INTEGER DEFAULT 0, MEMO TEXT);
CREATE TABLE BMT002 (SECTION_CD TEXT NOT NULL PRIMARY KEY, DEL_FLG INTEGER NOT NULL DEFAULT 0, DEL_DT DATETIME,
  UPDT_DT DATETIME, UPDT_USER TEXT, ISRT_DT DATETIME, ISRT_USER TEXT, SECTION_NM TEXT, SECTION_NM_S TEXT,
  SECTION_NM_O TEXT, FUNC_ID INTEGER, COST_M DOUBLE, COST_H DOUBLE, PR_SECTION_CD TEXT, OUT_ORDER INTEGER DEFAULT 0, MEMO TEXT);
CREATE TABLE BMT011 (COMPANY_CD TEXT NOT NULL PRIMARY KEY, COMPANY_NM TEXT, PRESIDENT_NM TEXT, ENTERPRISE TEXT,
  ZIP_CD TEXT, ADDRESS1 TEXT, ADDRESS2 TEXT, ADDRESS3 TEXT, TEL TEXT, FAX TEXT, TAX_ROUND INTEGER,
  SETTLE_M INTEGER, SETTLE_D INTEGER, LOGO_FILE_PATH TEXT, AM_FROM TEXT, AM_TO TEXT, PM_FROM TEXT, PM_TO TEXT,
  DEL_FLG INTEGER DEFAULT 0);
CREATE TABLE BMT012 (HOLIDAY DATETIME NOT NULL PRIMARY KEY, UPDT_DT DATETIME, UPDT_USER TEXT, ISRT_DT DATETIME,
  ISRT_USER TEXT, KIND_ID INTEGER, MEMO TEXT);
CREATE TABLE BMT015 (KIND_CD TEXT NOT NULL, CODE TEXT NOT NULL, DEL_FLG INTEGER DEFAULT 0, DEL_DT DATETIME,
  UPDT_DT DATETIME, UPDT_USER TEXT, ISRT_DT DATETIME, ISRT_USER TEXT, KIND_NM TEXT, VALUE1 TEXT, VALUE2 TEXT,
  VALUE3 TEXT, VALUE4 TEXT, VALUE5 TEXT, VALUE6 TEXT, VALUE7 TEXT, VALUE8 TEXT, VALUE9 TEXT, VALUE10 TEXT,
  DEL_IMPOS_ID INTEGER, OUT_ORDER INTEGER, MEMO TEXT, PRIMARY KEY (KIND_CD, CODE));
CREATE TABLE SAT001 (KIND_CD TEXT NOT NULL, CODE TEXT NOT NULL, KIND_NM TEXT, VALUE1 TEXT, VALUE2 TEXT,
  VALUE3 TEXT, VALUE4 TEXT, VALUE5 TEXT, VALUE6 TEXT, VALUE7 TEXT, VALUE8 TEXT, VALUE9 TEXT, VALUE10 TEXT,
  OUT_ORDER INTEGER, MEMO TEXT, PRIMARY KEY (KIND_CD, CODE));
CREATE TABLE SAT004 (KIND_CD TEXT NOT NULL, FLG_ID INTEGER NOT NULL, VALUE1 TEXT, VALUE2 TEXT, VALUE3 TEXT,
  VALUE4 TEXT, VALUE5 TEXT, VALUE6 TEXT, VALUE7 TEXT, VALUE8 TEXT, VALUE9 TEXT, VALUE10 TEXT,
  OUT_ORDER INTEGER, MEMO TEXT, PRIMARY KEY (KIND_CD, FLG_ID));
CREATE TABLE BDT501 (WORK_DT DATETIME NOT NULL, USER_CD TEXT NOT NULL, UPDT_DT DATETIME, UPDT_USER TEXT,
  ISRT_DT DATETIME, ISRT_USER TEXT, WORK_KIND_CD TEXT, START_TIME TEXT, END_TIME TEXT, WORK_TIME DOUBLE,
  BREAK_TIME DOUBLE, RESERVE_TIME1 DOUBLE, RESERVE_TIME2 DOUBLE, RESERVE_TIME3 DOUBLE, RESERVE_TIME4 DOUBLE,
  RESERVE_TIME5 DOUBLE, MEMO TEXT, PRIMARY KEY (WORK_DT, USER_CD));
CREATE TABLE BDT502 (WORK_DT DATETIME NOT NULL, USER_CD TEXT NOT NULL, DETAIL_NO INTEGER NOT NULL, UPDT_DT DATETIME,
  UPDT_USER TEXT, ISRT_DT DATETIME, ISRT_USER TEXT, TRANSPORT TEXT, DEPARTURE TEXT, ARRIVAL TEXT,
  PRICE INTEGER, MEMO TEXT, PRIMARY KEY (WORK_DT, USER_CD, DETAIL_NO));

-- The administrator; the empty password makes the first login set one (frmSYS002 -> frmSYS004).
INSERT INTO BMT001 (USER_CD, DEL_FLG, USER_NM, USER_NM_KANA, PSWD, OUT_ORDER) VALUES ('999', 0, '管理者', 'ｶﾝﾘｼｬ', '', 0);
-- The company: settle month 3, month-end closing (28 or more), standard hours 9:00-12:00 / 13:00-18:00.
INSERT INTO BMT011 (COMPANY_CD, COMPANY_NM, TAX_ROUND, SETTLE_M, SETTLE_D, AM_FROM, AM_TO, PM_FROM, PM_TO, DEL_FLG)
  VALUES ('*', '', 5, 3, 31, '09:00', '12:00', '13:00', '18:00', 0);
-- BMT012 stays empty: the program seeds its calendar at start (G_fncCreateCalendar).
-- No ISJCAL_TYPE row: a missing row reads as 0, Trial, and the trial check stays in force.
INSERT INTO SAT001 (KIND_CD, CODE, KIND_NM, VALUE1, OUT_ORDER) VALUES ('TIME_ROUND', '*', '時間端数処理', '5', 0);
-- The program's own default colours as Win32 COLORREF (modBaseStructure Clear), editable in frmSYS901.
INSERT INTO SAT001 (KIND_CD, CODE, KIND_NM, VALUE1, VALUE2, VALUE3, VALUE4, VALUE5, VALUE6, OUT_ORDER)
  VALUES ('SYSTEM_COLOR', '*', 'システム色', '7368704', '16777215', '12307593', '0', '7383691', '13495295', 0);
-- Day kinds of BMT012.KIND_ID (frmREG501 KIND_ID): label, background, text colour (COLORREF).
INSERT INTO SAT004 (KIND_CD, FLG_ID, VALUE1, VALUE2, VALUE3, OUT_ORDER) VALUES
  ('BMT012.KIND_ID', 0, '平日', '16777215', '0', 1),
  ('BMT012.KIND_ID', 1, '祝祭日', '13421823', '255', 2),
  ('BMT012.KIND_ID', 2, '会社休日', '16770508', '16711680', 3),
  ('BMT012.KIND_ID', 3, '勤務', '14548957', '0', 4),
  ('BMT012.KIND_ID', 4, 'その他休業', '14737632', '0', 5);
-- Combo lists (BMT015): work kinds take the 2-digit codes frmMST015_01 keeps, the other lists the
-- 10-digit row numbers frmMST015 gives.
INSERT INTO BMT015 (KIND_CD, CODE, DEL_FLG, KIND_NM, VALUE1, DEL_IMPOS_ID, OUT_ORDER) VALUES
  ('BDT501.WORK_KIND_CD', '01', 0, '勤怠種別', '出勤', 0, 1),
  ('BDT501.WORK_KIND_CD', '02', 0, '勤怠種別', '休日出勤', 0, 2),
  ('BDT501.WORK_KIND_CD', '03', 0, '勤怠種別', '有給休暇', 0, 3),
  ('BDT501.WORK_KIND_CD', '04', 0, '勤怠種別', '欠勤', 0, 4),
  ('BDT501.WORK_KIND_CD', '05', 0, '勤怠種別', '代休', 0, 5),
  ('BDT502.TRANSPORT', '0000000001', 0, '交通機関', '電車', 0, 1),
  ('BDT502.TRANSPORT', '0000000002', 0, '交通機関', 'バス', 0, 2),
  ('BDT502.TRANSPORT', '0000000003', 0, '交通機関', 'タクシー', 0, 3);
-- Excel output: cells of TemplateFile/AttendanceSheet.xls and WorkSheet.xls (VALUE1 row, VALUE2 column,
-- 1-based; code 90 the first and last detail row, 91 the detail columns), and the output file names.
INSERT INTO SAT001 (KIND_CD, CODE, KIND_NM, VALUE1, VALUE2, OUT_ORDER, MEMO) VALUES
  ('AT_SHT.CONFIG', '01', '勤怠表セル位置', '1', '9', 1, '作成日'),
  ('AT_SHT.CONFIG', '02', '勤怠表セル位置', '2', '2', 2, '会社名'),
  ('AT_SHT.CONFIG', '03', '勤怠表セル位置', '3', '2', 3, '年'),
  ('AT_SHT.CONFIG', '04', '勤怠表セル位置', '3', '4', 4, '月'),
  ('AT_SHT.CONFIG', '05', '勤怠表セル位置', '4', '2', 5, '期間From'),
  ('AT_SHT.CONFIG', '06', '勤怠表セル位置', '4', '4', 6, '期間To'),
  ('AT_SHT.CONFIG', '07', '勤怠表セル位置', '5', '2', 7, '氏名'),
  ('AT_SHT.CONFIG', '10', '勤怠表セル位置', '39', '4', 10, '休憩合計'),
  ('AT_SHT.CONFIG', '11', '勤怠表セル位置', '39', '5', 11, '実勤合計'),
  ('AT_SHT.CONFIG', '12', '勤怠表セル位置', '39', '6', 12, '残業合計'),
  ('AT_SHT.CONFIG', '13', '勤怠表セル位置', '39', '7', 13, '深夜合計'),
  ('AT_SHT.CONFIG', '90', '勤怠表セル位置', '8', '38', 90, '明細開始行,終了行'),
  ('WK_SHT.CONFIG', '01', '交通費精算書セル位置', '1', '6', 1, '作成日'),
  ('WK_SHT.CONFIG', '02', '交通費精算書セル位置', '2', '2', 2, '会社名'),
  ('WK_SHT.CONFIG', '03', '交通費精算書セル位置', '3', '2', 3, '年'),
  ('WK_SHT.CONFIG', '04', '交通費精算書セル位置', '3', '4', 4, '月'),
  ('WK_SHT.CONFIG', '05', '交通費精算書セル位置', '4', '2', 5, '期間From'),
  ('WK_SHT.CONFIG', '06', '交通費精算書セル位置', '4', '4', 6, '期間To'),
  ('WK_SHT.CONFIG', '07', '交通費精算書セル位置', '5', '2', 7, '氏名'),
  ('WK_SHT.CONFIG', '10', '交通費精算書セル位置', '28', '5', 10, '金額合計'),
  ('WK_SHT.CONFIG', '90', '交通費精算書セル位置', '8', '27', 90, '明細開始行,終了行');
INSERT INTO SAT001 (KIND_CD, CODE, KIND_NM, VALUE1, VALUE2, VALUE3, VALUE4, VALUE5, VALUE6, VALUE7, VALUE8, VALUE9, OUT_ORDER, MEMO) VALUES
  ('AT_SHT.CONFIG', '91', '勤怠表セル位置', '1', '2', '3', '4', '5', '6', '7', '8', '9', 91, '明細列:日付,出社,退社,休憩,実勤,残業,深夜,勤怠種別,備考'),
  ('WK_SHT.CONFIG', '91', '交通費精算書セル位置', '1', '2', '3', '4', '5', '6', NULL, NULL, NULL, 91, '明細列:日付,出発地,到着地,交通機関,金額,備考');
-- AT_SHT.WORK_KIND_CD: CODE is a BMT015 work-kind code; VALUE1-4 the title row, title column, count row, count column.
INSERT INTO SAT001 (KIND_CD, CODE, KIND_NM, VALUE1, VALUE2, VALUE3, VALUE4, OUT_ORDER) VALUES
  ('AT_SHT.WORK_KIND_CD', '01', '勤怠種別集計位置', '42', '1', '42', '2', 1),
  ('AT_SHT.WORK_KIND_CD', '02', '勤怠種別集計位置', '43', '1', '43', '2', 2),
  ('AT_SHT.WORK_KIND_CD', '03', '勤怠種別集計位置', '44', '1', '44', '2', 3),
  ('AT_SHT.WORK_KIND_CD', '04', '勤怠種別集計位置', '45', '1', '45', '2', 4);
INSERT INTO SAT001 (KIND_CD, CODE, KIND_NM, VALUE1, VALUE2, OUT_ORDER) VALUES
  ('frmRPT501.FILE_NM', '1', '勤怠表・交通費精算書ファイル名', '勤怠表', '交通費精算書', 1),
  ('frmRPT503.FILE_NM', '1', '月別勤務時間・交通費集計表ファイル名', '月別勤務時間・交通費集計表', NULL, 1);
