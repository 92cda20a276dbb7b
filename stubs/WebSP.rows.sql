-- Sample rows for the SQL Server stand-in's WebSP database.
INSERT INTO Employee VALUES (1001);
