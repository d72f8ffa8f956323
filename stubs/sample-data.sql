-- Sample data for the stand-ins (SQLite's date functions place it in this month and this week).
-- Three workers: 阿明 and 阿華 of PRODUCTION, 阿強 of HARIAN GROUP; a few pending ERP items.
INSERT INTO [MIVETRO-GPS-ERP-SYS].dbo.使用者權限管理表 (帳號, 密碼, 姓名, 部門, 職稱, 級別, ID卡號, CC63) VALUES
    (N'W001', N'', N'阿明', N'910', N'作業員', N'05', N'C001', 0),
    (N'W002', N'', N'阿華', N'920', N'作業員', N'05', N'C002', 0),
    (N'W003', N'', N'阿強', N'930', N'臨時工', N'06', N'C003', 0),
    (N'A001', N'', N'王大明', N'100', N'經理', N'01', N'C100', 0);
INSERT INTO [MIVETRO-PGS-MSN].dbo.人員資料表 (帳號, 員工代碼, 部門名稱, 群組, 員工崗位, 入職日, 薪資狀態, 薪資) VALUES
    (N'W001', N'E001', N'PRODUCTION', N'A', N'焊工', N'2024/03/01', N'正常', 800),
    (N'W002', N'E002', N'PRODUCTION', N'A', N'組裝', N'2025/01/15', N'正常', 640),
    (N'W003', N'E003', N'HARIAN GROUP', N'B', N'搬運', N'2026/06/01', N'正常', 480);
-- This month's calendar.
WITH RECURSIVE d(x) AS (SELECT date('now', 'localtime', 'start of month')
    UNION ALL SELECT date(x, '+1 day') FROM d WHERE x < date('now', 'localtime', 'start of month', '+1 month', '-1 day'))
INSERT INTO [MIVETRO-PGS-MSN].dbo.萬年曆 (日期, 星期, 假日)
SELECT replace(x, '-', '/'), '星期' || substr('日一二三四五六', strftime('%w', x) + 1, 1), strftime('%w', x) IN ('0', '6') FROM d;
-- This week's punches: 阿明 08:00 to 17:00 (rounded) on Monday to Friday, 阿華 a 12-hour Monday,
-- 阿強 (HARIAN GROUP) 08:00 to 16:00 on Tuesday and Wednesday.
WITH RECURSIVE d(n, x) AS (SELECT 0, date('now', 'localtime', '-6 days', 'weekday 1') UNION ALL SELECT n + 1, date(x, '+1 day') FROM d WHERE n < 6)
INSERT INTO [MIVETRO-PGS-MSN].dbo.人事考勤明細表 (ID卡號, 日期, 第一, 第二, 加班)
SELECT N'C001', replace(x, '-', '/'), N'07:55:10', N'17:05:30', 0 FROM d WHERE n < 5
UNION ALL SELECT N'C002', replace(x, '-', '/'), N'08:00:00', N'20:00:00', 1 FROM d WHERE n = 0
UNION ALL SELECT N'C003', replace(x, '-', '/'), N'07:45:00', N'16:20:00', 0 FROM d WHERE n IN (1, 2);
-- Pending items: a purchase request awaiting approval, two contracts not yet released, and a
-- released contract with no 工程進度表 row in PROJECT-SYS.
INSERT INTO [MIVETRO-GPS-ERP-SYS].dbo.系統跨部門權限表 (姓名, 帳號, 職稱, 時效, 授權) VALUES (N'王大明', N'A001', N'作業員', N'', 1);
INSERT INTO [MIVETRO-GPS-ERP-SYS].dbo.合約控制表 (合約編號, 工程名稱_中, 工程名稱_英, 工程主管, 作廢, 報價放行, 合約停止, 驗收結果, 保固簽回, 驗收簽回, 合約簽回, 報價簽回, 利潤比1,
    第一期比例, 第二期比例, 第三期比例, 第四期比例, 第五期比例, 預付款, 到貨款, 施工款, 驗收款, 保留款) VALUES
    (N'K001', N'廠房擴建', N'Plant extension', N'王大明', 0, 1, 0, 0, 0, 1, 1, 1, 0.2, 30, 30, 30, 10, 0, 0, 100, 0, 0, 0),
    (N'K002', N'倉庫整修', N'Warehouse repair', N'', 0, 0, 0, 0, 0, 0, 0, 0, 0, 50, 50, 0, 0, 0, 0, 0, 0, 0, 0),
    (N'K003', N'辦公室', N'Office', N'王大明', 0, 0, 0, 0, 0, 0, 0, 0, 0.1, 100, 0, 0, 0, 0, 0, 0, 0, 0, 0);
INSERT INTO [MIVETRO-GPS-ERP-SYS].dbo.請購單控制表 (請購單號, 需求日期, 合約號, 申請人, 核准人, 核准日期) VALUES
    (N'P001', N'2026/12/20', N'K001', N'阿明', N'', N''),
    (N'P002', N'2026/12/22', N'K001', N'阿華', N'王大明', N'2026/12/02');
INSERT INTO [MIVETRO-GPS-ERP-SYS].dbo.請購單明細表 (請購單號, 項次, 料號, 群組原則, 用途, 已採購) VALUES (N'P002', 1, N'M-01', N'G-01', N'W1', 0);
INSERT INTO [MIVETRO-GPS-ERP-SYS].dbo.物料資訊控制表 (料號原則, 規格庫編號) VALUES (N'G-01', N'S-01');
INSERT INTO [PROJECT-SYS].dbo.工程進度表 (合約編號) VALUES (N'K002');
INSERT INTO [PROJECT-SYS].dbo.工程責任表 (合約編號, 項目負責) VALUES (N'K002', N'王大明');
