-- WebSP: the ERP database (ConnERP): employees, PC logins and fingerprint templates.
CREATE TABLE Employee (
    Run int PRIMARY KEY,
    [First Name] nvarchar(100),
    [Last Name] nvarchar(100),
    [Nick Name] nvarchar(50),
    EmpUplineRun int,
    Terminated bit,
    Resigned bit,
    Admin bit
);
CREATE TABLE EmpPer (
    EmployeeRun int,
    Password nvarchar(50),
    PC bit
);
CREATE TABLE EmployeeFinger (
    EmployeeRun int,
    FingerNo int,
    FingerTxt nvarchar(max),
    LastUpdate datetime,
    ComName nvarchar(50),
    UserUpdate nvarchar(100)
);
INSERT INTO Employee (Run, [First Name], [Last Name], [Nick Name], EmpUplineRun, Terminated, Resigned, Admin) VALUES (1001, N'สมชาย', N'ใจดี', N'ชาย', 0, 0, 0, 0);
INSERT INTO Employee (Run, [First Name], [Last Name], [Nick Name], EmpUplineRun, Terminated, Resigned, Admin) VALUES (1002, N'สมหญิง', N'รักงาน', N'หญิง', 1001, 0, 0, 0);
INSERT INTO EmpPer (EmployeeRun, Password, PC) VALUES (1001, '1234', 1);
INSERT INTO EmpPer (EmployeeRun, Password, PC) VALUES (1002, '1234', 1);
