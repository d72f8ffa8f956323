-- PROJECT-SYS: project progress and who is responsible.
CREATE TABLE 工程進度表 (合約編號 nvarchar(20));
CREATE TABLE 工程責任表 (合約編號 nvarchar(20), 項目負責 nvarchar(50));
