-- pos_am_fair: the fair's store-POS database (ConnPOS, FrmImportFromPOS). Its SOInvHD has a shape of
-- its own. POSSaleDT.InveCode/LocaCode match EMInve.InveCode/EMLoca.LocaCode ('POSTEST') in the main database.
CREATE TABLE POSSaleHD (
    DocuID int PRIMARY KEY,
    DocuNo nvarchar(20),
    DocuDate datetime,
    DocuStatus nvarchar(1),
    PostBatchNo nvarchar(20),
    SumGoodAmnt money,
    BillDiscFormula nvarchar(20),
    BillDiscAmnt money,
    NetAmnt money
);
CREATE TABLE POSSaleDT (
    DocuID int,
    ListNo int,
    InveCode nvarchar(20),
    LocaCode nvarchar(20),
    GoodCode nvarchar(30),
    GoodQty decimal(18,2),
    GoodPrice money,
    GoodDiscFormula nvarchar(20),
    GoodDiscAmnt money,
    GoodAmnt money
);
CREATE TABLE EMGood (
    GoodID int,
    GoodCode nvarchar(30)
);
CREATE TABLE SOInvHD (
    DocID int,
    DocNo nvarchar(20),
    DocDate datetime,
    DocStatus nvarchar(1),
    RetailAmnt money,
    BillDiscFormula nvarchar(20),
    BillDiscAmnt money,
    NetSaleAmnt money,
    POS_DocID int,
    savetime datetime
);
CREATE TABLE SP_STKSaleDT (
    DocID int,
    ListNo int,
    GoodID int,
    Qty decimal(18,2),
    Retail money,
    DiscFormula nvarchar(20),
    DiscAmnt money,
    NetSale money
);
CREATE TABLE SP_STKTransDetail (
    DocID int,
    DocDate datetime,
    DocNo nvarchar(20),
    TransTypeID int,
    InveID int,
    ListNo int,
    GoodID int,
    Qty decimal(18,2),
    Confirmed bit,
    SaveTime datetime
);
INSERT INTO EMGood (GoodID, GoodCode) VALUES (101, 'TS-001-BLK-M');
INSERT INTO EMGood (GoodID, GoodCode) VALUES (102, 'TS-001-WHT-L');
INSERT INTO EMGood (GoodID, GoodCode) VALUES (103, 'PT-002-NVY-32');
INSERT INTO EMGood (GoodID, GoodCode) VALUES (104, 'BG-003-NAT-F');
