-- MIVETRO-PGS-MSN: staff, attendance and the summaries this program writes.
CREATE TABLE 人員資料表 (帳號 nvarchar(50) NOT NULL PRIMARY KEY, 員工代碼 nvarchar(20), 部門名稱 nvarchar(50), 群組 nvarchar(50), 員工崗位 nvarchar(50), 入職日 nvarchar(10), 薪資狀態 nvarchar(20), 薪資 float);
CREATE TABLE 人事考勤明細表 (ID卡號 nvarchar(20), 日期 nvarchar(10), 第一 nvarchar(8), 第二 nvarchar(8), 第三 nvarchar(8), 第四 nvarchar(8), 第五 nvarchar(8), 第六 nvarchar(8), 加班 bit);
CREATE TABLE 萬年曆 (日期 nvarchar(10) NOT NULL PRIMARY KEY, 星期 nvarchar(10), 假日 bit);
CREATE TABLE 虛擬考勤明細表 (帳號 nvarchar(50), 一上 nvarchar(8), 一下 nvarchar(8), 二上 nvarchar(8), 二下 nvarchar(8), 三上 nvarchar(8), 三下 nvarchar(8), 四上 nvarchar(8), 四下 nvarchar(8),
    五上 nvarchar(8), 五下 nvarchar(8), 六上 nvarchar(8), 六下 nvarchar(8), 日上 nvarchar(8), 日下 nvarchar(8), 日期 nvarchar(10));
CREATE TABLE 工人薪資彙總報表 (年 nvarchar(4), 月 nvarchar(2), 周 nvarchar(10), 人數 int, 金額 float, 特殊 nvarchar(1));
CREATE TABLE 工作狀態匯總表 (表 nvarchar(50), 數量 int);
