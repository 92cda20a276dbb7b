-- The ERP's WebSP database: the table that GetServerTimeERP reads.
CREATE TABLE Employee (Emp_ID INT PRIMARY KEY);
