-- MIVETRO-GPS-ERP-SYS: the ERP's users, purchasing and contracts.
CREATE TABLE 使用者權限管理表 (帳號 nvarchar(50) NOT NULL PRIMARY KEY, 密碼 nvarchar(50), 姓名 nvarchar(50), 部門 nvarchar(20), 職稱 nvarchar(50), 級別 nvarchar(10), ID卡號 nvarchar(20), CC63 bit);
CREATE TABLE HX空白圖片 (選擇 nvarchar(50), 圖片 image);
CREATE TABLE 請購單控制表 (請購單號 nvarchar(20) NOT NULL PRIMARY KEY, 需求日期 nvarchar(10), 合約號 nvarchar(20), 申請人 nvarchar(50), 核准人 nvarchar(50), 核准日期 nvarchar(10));
CREATE TABLE 請購單明細表 (請購單號 nvarchar(20), 項次 int, 料號 nvarchar(50), 群組原則 nvarchar(50), 用途 nvarchar(20), 已採購 bit);
CREATE TABLE 採購單控制表 (採購單號 nvarchar(20) NOT NULL PRIMARY KEY, 需求日期 nvarchar(10), 供應商編號 nvarchar(20), 一級核准 nvarchar(50), 核准 nvarchar(50));
CREATE TABLE 採購單明細表 (採購單號 nvarchar(20), 請購單號 nvarchar(20), 項次 int);
CREATE TABLE 合約控制表 (合約編號 nvarchar(20) NOT NULL PRIMARY KEY, 工程名稱_中 nvarchar(100), 工程名稱_英 nvarchar(100), 工程主管 nvarchar(50),
    作廢 bit, 報價放行 bit, 合約停止 bit, 驗收結果 bit, 保固簽回 bit, 驗收簽回 bit, 合約簽回 bit, 報價簽回 bit, 利潤比1 float,
    第一期比例 float, 第二期比例 float, 第三期比例 float, 第四期比例 float, 第五期比例 float,
    預付款 float, 到貨款 float, 施工款 float, 驗收款 float, 保留款 float);
CREATE TABLE 系統跨部門權限表 (姓名 nvarchar(50), 帳號 nvarchar(50), 職稱 nvarchar(50), 時效 nvarchar(10), 授權 bit);
CREATE TABLE 供應商資料表 (供應商編碼 nvarchar(20) NOT NULL PRIMARY KEY, 公司名 nvarchar(100));
CREATE TABLE 物料圖庫 (料號原則 nvarchar(50));
CREATE TABLE 物料編碼庫 (料號原則 nvarchar(50));
CREATE TABLE 倉儲分區控制表 (倉名編號 nvarchar(20));
CREATE TABLE 物料規格表 (料號 nvarchar(50));
CREATE TABLE 物料資訊控制表 (料號原則 nvarchar(50), 規格庫編號 nvarchar(50));
