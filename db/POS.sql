-- The POS database: the tables that the program's queries use.
CREATE TABLE EMBrch (Brch_ID INT PRIMARY KEY);
CREATE TABLE SOInvHD (eTaxInvNo NVARCHAR(30) PRIMARY KEY, DocuType INT);
CREATE TABLE EMProvince (Province_ID INT PRIMARY KEY, Province_Name NVARCHAR(100));
CREATE TABLE EMProvince_Code (Province_ID INT, PostCode NVARCHAR(5), Amphur NVARCHAR(100), District NVARCHAR(100));
