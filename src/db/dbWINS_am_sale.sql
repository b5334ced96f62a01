-- dbWINS_am_sale: the main sale database (Conn). The offline copy dbWINS_am_sale_test (ConnOffline)
-- is made from this same script. Tables and columns are those the program's SQL and DataRow reads use;
-- ids the code computes as MAX+1 are plain keys, identity only where an INSERT leaves the id out.
CREATE TABLE EMBrch (
    BrchID int PRIMARY KEY,
    BrchCode nvarchar(20),
    BrchNameEng nvarchar(50),
    BrchGroupID int,
    TargetTypeID int,
    LocationFlag bit,
    BrchBenefit bit,
    OmniChannel bit,
    BrchTA bit,
    Active bit,
    HeadOffice bit,
    ParentBrchID int,
    BrchGrade nvarchar(5),
    BrchTypeID int,
    CountStk bit
);
CREATE TABLE EMBrchGroup (
    BrchGroupID int PRIMARY KEY,
    InvIssue bit
);
CREATE TABLE EMBrchOnline (
    BrchOnlineID int PRIMARY KEY,
    BrchOnlineCode nvarchar(50),
    BrchID int,
    Active bit
);
CREATE TABLE EMBrchTarget (
    BrchID int,
    TargetYear int,
    TargetMonth int,
    IncenStep1_PC money
);
CREATE TABLE EMCust (
    CustID int PRIMARY KEY,
    CustCode nvarchar(20),
    CustName nvarchar(100)
);
CREATE TABLE POSOption (
    BrchID int PRIMARY KEY,
    CustID int,
    InveID bigint,
    SelfCashier bit,
    OnTopRound decimal(18,2),
    Print_Slip bit,
    Print_Slip_Brand nvarchar(10),
    Print_Slip_Stub bit,
    Print_Inv bit,
    Print_Shipping bit,
    Send_SMS bit,
    CouponCode bit,
    INVIssue bit,
    MinusCanSale bit
);
CREATE TABLE AMBrchPOSVer (
    ComName nvarchar(50) PRIMARY KEY,
    VersionNo nvarchar(20),
    OSName nvarchar(100),
    MainboardBrand nvarchar(100),
    MainboardID nvarchar(100),
    MainboardProduct nvarchar(100),
    MainboardVersion nvarchar(100),
    LastUpdate datetime
);
CREATE TABLE POSTerminalDevice (
    DeviceID nvarchar(64) PRIMARY KEY,
    ComputerName nvarchar(100),
    MachineName nvarchar(100),
    IPAddress nvarchar(50),
    OSName nvarchar(100),
    OSVersion nvarchar(50),
    MainBoardBrand nvarchar(100),
    MainboardID nvarchar(100),
    MainboardProduct nvarchar(100),
    MainboardVersion nvarchar(100),
    AppVersion nvarchar(50),
    DeviceStatus int,
    Notes nvarchar(200),
    RegisteredDate datetime,
    LastActiveDate datetime,
    BrchID int
);
CREATE TABLE EMInve (
    InveID int PRIMARY KEY,
    InveCode nvarchar(20),
    InveNameEng nvarchar(50),
    BrchID int,
    Inactive nvarchar(1)
);
CREATE TABLE EMLoca (
    LocaID int PRIMARY KEY,
    InveID int,
    LocaCode nvarchar(20),
    Inactive nvarchar(1)
);
CREATE TABLE ICDocuTypeHD (
    DocuType int PRIMARY KEY,
    DocuTypeName nvarchar(50)
);
CREATE TABLE ICDocuTypeDT (
    DocuType int,
    DocuTypeCode int,
    DocuTypeDesc nvarchar(50)
);
CREATE TABLE security_users (
    userid int PRIMARY KEY,
    name nvarchar(50),
    pwd nvarchar(50),
    description nvarchar(100),
    user_type int,
    POS bit,
    BrchID int,
    EmpID int,
    bcrypt_hash nvarchar(100)
);
CREATE TABLE security_users_per (
    userid int,
    pHR_FingerReg bit
);
CREATE TABLE SOInvHD (
    SOInvID int PRIMARY KEY,
    CustID int,
    MemberID int,
    ARID int,
    BrchID int,
    EmpID int,
    VATGroupID int,
    ExchRate decimal(18,4),
    PostID int,
    DocuDate datetime,
    DocuNo nvarchar(20),
    VATType int,
    VATRate decimal(18,4),
    GoodType int,
    CreditDays int,
    PrintTime int,
    CreditEndDate datetime,
    SumIncludeAmnt money,
    SumExcludeAmnt money,
    SumGoodAmnt money,
    BaseDiscAmnt money,
    BillDiscFormula nvarchar(20),
    BillDiscAmnt money,
    BillAftrDiscAmnt money,
    AdvnAmnt money,
    AftrAdvnAmnt money,
    TotaExcludeAmnt money,
    TotaBaseAmnt money,
    VATAmnt money,
    NetAmnt money,
    NetAmntTxt nvarchar(200),
    RoundingAmnt money,
    CashAmnt money,
    ChangeAmnt money,
    CreditCardAmnt money,
    CouponAmnt money,
    CommisAmnt money,
    DocuStatus nvarchar(1),
    PostGL nvarchar(1),
    DueDate datetime,
    DocuType int,
    InvNo nvarchar(30),
    InvDate datetime,
    DocuFlag nvarchar(1),
    MultiCurrency nvarchar(1),
    RemaAmnt money,
    BillAmnt money,
    InvoiceType nvarchar(1),
    StockEffc nvarchar(1),
    LastInvAmnt money,
    CurrentInvAmnt money,
    Sign int,
    ResvAmnt1 money,
    ResvAmnt2 money,
    ResvAmnt3 money,
    ResvAmnt4 money,
    CutAdvnFlag nvarchar(1),
    CreditStartDate datetime,
    TempRecpAmnt money,
    ReplaceFlag nvarchar(1),
    LastRevExchRate decimal(18,4),
    CustName nvarchar(100),
    SaleType int,
    RefeFlag nvarchar(1),
    AdvnGainLost money,
    SumBaseAdvance money,
    CKCreditTerm nvarchar(1),
    RefeAdvnFlag nvarchar(1),
    ClearAdvnFlag nvarchar(1),
    RevFlag nvarchar(1),
    ComName nvarchar(50),
    OnTopID int,
    OnTopCode nvarchar(50),
    Savetime datetime,
    POSVersion nvarchar(20),
    BillTAXID nvarchar(20),
    BillBrchTxt nvarchar(50),
    ContactName nvarchar(100),
    BillAddr1 nvarchar(200),
    BillAddr2 nvarchar(200),
    District nvarchar(100),
    Amphur nvarchar(100),
    Province nvarchar(100),
    PostCode nvarchar(10),
    Tel nvarchar(50),
    Fax nvarchar(50),
    Email nvarchar(100),
    BillRemark nvarchar(max),
    ShipName nvarchar(100),
    ShipAddr nvarchar(200),
    ShipDistrict nvarchar(100),
    ShipAmphur nvarchar(100),
    ShipProvince nvarchar(100),
    ShipPostalCode nvarchar(10),
    ShipTel nvarchar(50),
    ShipEmail nvarchar(100),
    ShipRemark nvarchar(max),
    ShipStatusID int,
    BrchOnlineID int,
    PaymentSlip varbinary(max),
    OrderNoRef nvarchar(50),
    CalPoint int,
    PaymentText nvarchar(max),
    CouponCode nvarchar(50),
    RefNo nvarchar(20),
    LastInvNo nvarchar(20),
    LastInvDate datetime,
    OfflineSentDate datetime
);
CREATE TABLE SOInvDT (
    SOInvID int,
    ListNo int,
    LocaID int,
    GoodName nvarchar(200),
    InveID int,
    GoodID int,
    GoodGradeID int,
    GoodQty1 decimal(18,2),
    GoodUnitID2 int,
    GoodStockRate1 decimal(18,2),
    GoodQty2 decimal(18,2),
    GoodCompareQty decimal(18,2),
    GoodStockRate2 decimal(18,2),
    GoodStockUnitID int,
    GoodStockQty decimal(18,2),
    GoodPrice1 money,
    GoodPrice2 money,
    GoodCost money,
    GoodAmnt money,
    GoodDiscFomula nvarchar(20),
    GoodDiscAmnt money,
    VATType int,
    TotaExcludeAmnt money,
    LotFlag nvarchar(1),
    SerialFlag nvarchar(1),
    StockFlag int,
    AutoDiscFormula nvarchar(20),
    AutoDiscAmnt money,
    FreeFlag nvarchar(10),
    DocuType int,
    RefeNo nvarchar(20),
    RefID int,
    RefListNo int,
    GoodFlag nvarchar(1),
    ExpireFlag nvarchar(1),
    GoodDiscFomula1 nvarchar(20),
    RefeDocuType int,
    CostFlag nvarchar(1),
    GPRate decimal(18,4),
    GPRateEx decimal(18,4),
    NetforGP money,
    SetPriceID int,
    CutBrchID int,
    ShipFlag nvarchar(1),
    RemaGoodStockQty decimal(18,2),
    CNNo nvarchar(20),
    ContactName nvarchar(100),
    District nvarchar(100),
    PostCode nvarchar(10),
    Tel nvarchar(50),
    Fax nvarchar(50)
);
CREATE TABLE SOInvPaymentChannel (
    SOInvID int,
    PaymentID int,
    PaidAmnt money,
    PaymentRefNo nvarchar(50),
    ApprovalCode nvarchar(20),
    InvoiceNo nvarchar(20),
    BatchNo nvarchar(20),
    RefNo nvarchar(50),
    CardNo nvarchar(30),
    CardType nvarchar(20),
    Amount nvarchar(20),
    TxnDate nvarchar(10),
    TxnTime nvarchar(10),
    ResponseCode nvarchar(10),
    ResponseText nvarchar(200),
    LastUpdated datetime,
    UpdatedBy nvarchar(50),
    Status nvarchar(20)
);
CREATE TABLE AMPaymentChannel (
    PaymentID int PRIMARY KEY,
    PaymentCode nvarchar(20),
    PaymentName nvarchar(50),
    isCash bit,
    PointRedeemFlag bit,
    Active bit,
    PaymentSort int
);
CREATE TABLE ICStockDetail (
    stockdetailid int IDENTITY(1,1) PRIMARY KEY,
    GoodID int,
    GoodGradeID int,
    VATGroupID int,
    GoodPattnID int,
    PackGoodID int,
    GoodDesignID int,
    VendorID int,
    GoodUnitID1 int,
    CustID int,
    GoodUnitID2 int,
    BrchID int,
    GoodName nvarchar(200),
    DeptID int,
    JobID int,
    InveID int,
    LocaID int,
    GoodStockUnitID int,
    GoodCompareQty decimal(18,2),
    JobFlag nvarchar(1),
    GoodColorID int,
    GoodCompareUnitID int,
    GoodSizeID int,
    GoodStockRate1 decimal(18,2),
    GoodStockRate2 decimal(18,2),
    DocuType int,
    DocuTypeCode int,
    GoodQty1 decimal(18,2),
    GoodQty2 decimal(18,2),
    GoodPrice1 money,
    GoodPrice2 money,
    GoodStockQty decimal(18,2),
    GoodAddCost money,
    GoodAddFlag nvarchar(1),
    GoodCost money,
    GoodAmnt money,
    VendorLotNo nvarchar(50),
    RemaQty decimal(18,2),
    DocuDate datetime,
    DocuNo nvarchar(20),
    ListNo int,
    InvoiceNo nvarchar(20),
    LotNo nvarchar(50),
    ProduceDate datetime,
    ExpireDate datetime,
    FromFlag nvarchar(1),
    DocuID int,
    FreeFlag nvarchar(10),
    StockFlag int,
    LandedAmnt money,
    GoodDiscFormula nvarchar(20),
    GoodDiscAmnt money,
    VatType int,
    VatRate decimal(18,4),
    VatAmnt money,
    Remark nvarchar(200),
    LotFlag nvarchar(1),
    ExpireFlag nvarchar(1),
    SerialFlag nvarchar(1),
    AdjustFlag nvarchar(1),
    PostFlag nvarchar(1),
    CostFlag nvarchar(1),
    AdjustCost money,
    MultiCurrFlag nvarchar(1),
    MultiCurrID int,
    MultiCurrRate decimal(18,4),
    MultiCurrAmnt money,
    AddCostSign int,
    ResvStr1 nvarchar(50),
    ResvStr2 nvarchar(50),
    ResvStr3 nvarchar(50),
    ResvAmnt1 money,
    ResvAmnt2 money,
    ResvDate1 datetime,
    PostBatchDate datetime,
    savetime datetime,
    StockCalcFlag nvarchar(1),
    ShelfID int,
    OmniFlag int
);
CREATE TABLE ICStockHD (
    DocuID int PRIMARY KEY,
    BrchID int,
    DocRefID int,
    BoxNo int,
    DocuType int,
    DocuTypeCode int,
    DocuDate datetime,
    DocuNo nvarchar(20),
    Remark1 nvarchar(200),
    Remark2 nvarchar(200),
    StockFlag int,
    TransferFlag nvarchar(1),
    RemaAmnt money,
    ICFlag nvarchar(1),
    GLFlag nvarchar(1),
    DocuStatus nvarchar(1),
    PermitDate datetime,
    AppvFlag nvarchar(1),
    RefDocuID int,
    AppvDocuNo nvarchar(20),
    AppvRemark1 nvarchar(200),
    CancelFlag nvarchar(1),
    AddCostFlag nvarchar(1),
    RefBrchID int,
    PostGL nvarchar(1),
    JobFlag int,
    JCFlag nvarchar(1),
    AlertFlag nvarchar(1),
    ComName nvarchar(50),
    SaveUser nvarchar(50),
    AccDocRefNo nvarchar(200),
    RefBookDocuID int,
    TransitFlag bit,
    CNFlag nvarchar(1),
    QtyCorrect bit,
    RTVNo nvarchar(20),
    DeliveryDate datetime
);
CREATE TABLE ICStockTransfer (
    DocuID int,
    ListNo int,
    SrceBrchID int,
    DestBrchID int,
    DestInveID int,
    DestLocaID int,
    GoodID int,
    GoodUnitID2 int,
    GoodQty2 decimal(18,2),
    GoodRemaQty2 decimal(18,2),
    GoodStockRemaQty decimal(18,2),
    SrceFlag nvarchar(1),
    StockFlag int,
    PostStock nvarchar(1),
    RefDocuID int,
    RefListNo int,
    RefDocuType int
);
CREATE TABLE AMICTrfDoc (
    TrfDocuID int PRIMARY KEY,
    TrfDocuNo nvarchar(20),
    ShipDate datetime,
    BrchID int,
    DestBrchID int,
    DestInveID int,
    DestLocaID int
);
CREATE TABLE AMSetDesignGradeHD (
    DocuID int PRIMARY KEY,
    IssueDate datetime,
    EffectDate datetime
);
CREATE TABLE AMSetDesignGradeDT (
    DocuID int,
    GoodDesignID int
);
CREATE TABLE AMStockCountHD (
    DocuID int PRIMARY KEY,
    DocuNo nvarchar(20),
    DocuDate datetime,
    CountDate datetime,
    InveID int,
    Remark nvarchar(200),
    AdjFlag bit,
    lastupdate datetime
);
CREATE TABLE AMStockCountTxt (
    DocuID int,
    Barcode nvarchar(50),
    Qty int,
    Shelf nvarchar(100),
    savetime datetime
);
CREATE TABLE AMStockCountDiff (
    DocuID int,
    ListNo int,
    GoodID int,
    SysBar nvarchar(50),
    CountBar nvarchar(50),
    SysQty decimal(18,2),
    CountQty decimal(18,2),
    Diff decimal(18,2),
    GoodPrice1 money,
    savetime datetime
);
CREATE TABLE EMShelf (
    ShelfID int PRIMARY KEY,
    ShelfBarcode nvarchar(50),
    ShelfTypeID int,
    Floor nvarchar(10),
    Row nvarchar(10),
    Rack nvarchar(10),
    Box nvarchar(10),
    NewProducts bit,
    ReservedOut bit
);
CREATE TABLE EMShelfType (
    ShelfTypeID int PRIMARY KEY,
    ReservedOut bit
);
CREATE TABLE EMGood (
    GoodID int PRIMARY KEY,
    GoodCode nvarchar(30),
    GoodName1 nvarchar(200),
    GoodGroupID int,
    GoodBrandID int,
    GoodCateID int,
    GoodClassID int,
    GoodGradeID int,
    GoodTypeID int,
    GoodPattnID int,
    GoodSizeID int,
    GoodColorID int,
    GoodDesignID int,
    StandardCost money
);
CREATE TABLE EMGoodMultiUnit (
    GoodID int,
    GoodUnitID int,
    Barcode nvarchar(30)
);
CREATE TABLE EMGoodMultiPrice (
    GoodID int,
    GoodPrice1 money
);
CREATE TABLE EMGoodUnit (
    GoodUnitID int PRIMARY KEY,
    GoodUnitCode nvarchar(20)
);
CREATE TABLE EMGoodGroup (
    GoodGroupID int PRIMARY KEY,
    GoodGroupCode nvarchar(20),
    GoodGroupName nvarchar(100)
);
CREATE TABLE EMGoodGrade (
    GoodGradeID int PRIMARY KEY,
    GoodGradeCode nvarchar(20),
    DiscPer decimal(18,4)
);
CREATE TABLE EMGoodClass (
    GoodClassID int PRIMARY KEY,
    GoodClassCode nvarchar(20)
);
CREATE TABLE EMGoodType (
    GoodTypeID int PRIMARY KEY,
    GoodTypeName nvarchar(100)
);
CREATE TABLE EMGoodBrand (
    GoodBrandID int PRIMARY KEY,
    GoodBrandName nvarchar(100)
);
CREATE TABLE EMGoodCate (
    GoodCateID int PRIMARY KEY,
    GoodCateName nvarchar(100)
);
CREATE TABLE EMGoodPattn (
    GoodPattnID int PRIMARY KEY,
    GoodPattnName nvarchar(100)
);
CREATE TABLE EMGoodColor (
    GoodColorID int PRIMARY KEY,
    GoodColorCode nvarchar(20),
    GoodColorName nvarchar(100)
);
CREATE TABLE EMGoodSize (
    GoodSizeID int PRIMARY KEY,
    GoodSizeName nvarchar(50)
);
CREATE TABLE EMGoodDesign (
    GoodDesignID int PRIMARY KEY,
    GoodDesignCode nvarchar(30),
    ShelfZoneID int
);
CREATE TABLE EMMember (
    MemberID int IDENTITY(1,1) PRIMARY KEY,
    MemberCardNo nvarchar(20),
    FirstName nvarchar(100),
    LastName nvarchar(100),
    Gender nvarchar(1),
    CitizenID nvarchar(13),
    BirthDate datetime,
    Mobile nvarchar(15),
    Email nvarchar(100),
    Addr1 nvarchar(200),
    SubDistrict nvarchar(100),
    District nvarchar(100),
    Province nvarchar(100),
    ZipCode nvarchar(10),
    RegBrchID int,
    RegDate datetime,
    LastUpdate datetime,
    MemberTypeID int DEFAULT 1,
    Activate bit DEFAULT 1
);
CREATE TABLE EMMemberType (
    MemberTypeID int PRIMARY KEY,
    MemberTypeName nvarchar(50)
);
CREATE TABLE AMMemberPointTrans (
    MemberID int,
    RefDocuID int,
    RefDocuDate datetime,
    RefDocuType int,
    RefDocuNo nvarchar(20),
    BrchID int,
    Sign int,
    NetSales money,
    PointRatio decimal(18,4),
    PointNormal decimal(18,2),
    PointExtra decimal(18,2),
    Remark nvarchar(200),
    LastUpdated datetime
);
CREATE TABLE AMMemberToken (
    TokenID int PRIMARY KEY,
    TokenNo nvarchar(100),
    MemberID int,
    Expire datetime
);
CREATE TABLE AMMemberCoupon (
    CouponCode nvarchar(50)
);
CREATE TABLE POSCoupon (
    CouponCode nvarchar(50) PRIMARY KEY,
    SOInvID int
);
CREATE TABLE AMContactList (
    ContactID int IDENTITY(1,1) PRIMARY KEY,
    FirstName nvarchar(100),
    LastName nvarchar(100),
    Gender nvarchar(1),
    CitizenID nvarchar(13),
    Mobile nvarchar(15),
    Email nvarchar(100),
    Address nvarchar(200),
    SubDistrict nvarchar(100),
    District nvarchar(100),
    Province nvarchar(100),
    ZipCode nvarchar(10),
    FromBrch int,
    CreateDate datetime,
    UpdateTime datetime,
    UpdateBrch int
);
CREATE TABLE EMOnTop (
    OnTopID int PRIMARY KEY,
    OnTopCode nvarchar(20),
    OnTopName nvarchar(100),
    OnTopDesc nvarchar(200),
    DateStart datetime,
    DateEnd datetime,
    DiscFormula nvarchar(20),
    MinNetSale money,
    KB1 bit,
    GradeS bit,
    GradeSPC bit,
    ACC bit,
    FullPrice bit,
    LimitUse bit,
    Active bit,
    ForMember bit,
    AllBrch bit,
    MemberTypeID int
);
CREATE TABLE EMOnTopBrch (
    OnTopID int,
    BrchID int
);
CREATE TABLE EMSetPriceHD (
    SetPriceID int PRIMARY KEY,
    DocuNo nvarchar(20),
    DocuDate datetime,
    Remark1 nvarchar(200),
    Remark2 nvarchar(max),
    BeginDate datetime,
    EndDate datetime,
    DocuFlag nvarchar(1),
    DocuType int,
    AllBrch bit
);
CREATE TABLE EMSetPriceDT (
    SetPriceID int,
    ListID int,
    GoodDiscFormula nvarchar(20),
    GoodPrice money,
    GoodUnitID int,
    StartGoodQty decimal(18,2),
    EndGoodQty decimal(18,2)
);
CREATE TABLE EMSetPriceBrch (
    SetPriceID int,
    BrchID int
);
CREATE TABLE AMPromotionV2HD (
    PromoID int PRIMARY KEY,
    PromoCode nvarchar(20),
    PromoName nvarchar(100),
    PromoType nvarchar(20),
    Priority int,
    Active bit,
    BeginDate datetime,
    EndDate datetime,
    AllBranch bit
);
CREATE TABLE AMPromotionV2Branch (
    PromoID int,
    BrchID int
);
CREATE TABLE AMPromotionV2CondGroup (
    ConditionGroupID int PRIMARY KEY,
    PromoID int,
    GroupNo int,
    RequiredQty decimal(18,2),
    Active bit
);
CREATE TABLE AMPromotionV2Apply (
    PromoApplyID int PRIMARY KEY,
    PromoID int,
    ApplyType nvarchar(20),
    SetPrice money,
    DiscountAmount money,
    DiscountPercent decimal(18,4)
);
CREATE TABLE AMPromotionV2CondRule (
    CondRuleID int PRIMARY KEY,
    ConditionGroupID int,
    FieldName nvarchar(50),
    Operator nvarchar(10),
    Active bit
);
CREATE TABLE AMPromotionV2CondRuleValue (
    CondRuleValueID int PRIMARY KEY,
    CondRuleID int,
    ValueID int
);
CREATE TABLE AMNewsHD (
    NewsID int PRIMARY KEY,
    NewsTypeID int,
    NewsDate datetime,
    Subject nvarchar(200),
    StartDate datetime,
    ToDate datetime,
    Priority int,
    Active bit
);
CREATE TABLE AMNewsType (
    NewsTypeID int PRIMARY KEY,
    TypeCode nvarchar(20)
);
CREATE TABLE AMNewsBrchGroup (
    NewsID int,
    BrchGroupID int
);
CREATE TABLE AMNoBill (
    SaleDate datetime,
    InveID int,
    TimeStamp datetime
);
CREATE TABLE AMLostOppo (
    BrchID int,
    GoodID int,
    ReasonID int,
    Remark nvarchar(200),
    ComName nvarchar(50),
    SaveTime datetime
);
CREATE TABLE AMLostOppoReason (
    ReasonID int PRIMARY KEY,
    Description nvarchar(100),
    Active nvarchar(1)
);
CREATE TABLE AMEmpData (
    EmpID int PRIMARY KEY,
    EmpNo int,
    FirstName nvarchar(100),
    LastName nvarchar(100),
    NickName nvarchar(50),
    EmpUplineID int,
    Resigned bit,
    Terminated bit
);
CREATE TABLE AMEmpPer (
    EmpID int,
    Password nvarchar(50),
    PC bit,
    Admin bit,
    ActiveFlag bit
);
CREATE TABLE AMEmpFinger (
    EmpID int,
    FingerNo int,
    FingerTxt nvarchar(max),
    LastUpdate datetime,
    ComName nvarchar(50),
    UserUpdate nvarchar(100),
    ActiveFlag bit DEFAULT 1
);
CREATE TABLE AMEmpShift (
    ShiftID int PRIMARY KEY,
    ShiftCode nvarchar(20),
    ShiftName nvarchar(50)
);
CREATE TABLE AMEmpBrchTime (
    BrchID int,
    ShiftID int,
    WeekdayCode int,
    Weekday nvarchar(10),
    Start1 time,
    Stop1 time,
    Start2 time,
    Stop2 time,
    Start3 time,
    Stop3 time,
    InLateAllow int,
    OutEarlyAllow int,
    InLateCutOTBegin int,
    InLateCutOTInterval int,
    OutEarlyCutOTBegin int,
    OutEarlyCutOTInterval int
);
-- Tables read by code the first commit lacks: Thai addresses by postcode (PublicFunction.LoadProvince,
-- LoadAmphur, LoadDistrict), the closed-period date (ChkLockDate: a sale dated on or before the latest
-- LockDate is refused), competitor brands and their daily sales (FrmBrandCompare), and for FrmPCDat the
-- check times (ChkTimeRecord), each employee's daily timetable (branch, shift, day off, leave) and
-- yearly leave rights.
CREATE TABLE AMAddress (
    Province_ID int,
    Province_Name nvarchar(100),
    Amphur nvarchar(100),
    District nvarchar(100),
    PostCode nvarchar(5)
);
CREATE TABLE AMLockDate (
    LockDate datetime
);
CREATE TABLE AMBrandCompare (
    BrandID int PRIMARY KEY,
    BrandName nvarchar(100),
    Active bit
);
CREATE TABLE AMBrandCompareSale (
    BrchID int,
    SaleDate datetime,
    BrandID int,
    SaleAmnt money,
    LastUpdate datetime
);
CREATE TABLE AMEmpChkTime (
    ChkTimeID int IDENTITY(1,1) PRIMARY KEY,
    EmpID int,
    ChkDate datetime,
    ChkTime time,
    BrchID int,
    ShiftID int,
    FingerFlag bit,
    ComName nvarchar(50),
    SaveTime datetime
);
CREATE TABLE AMEmpTimeTable (
    EmpID int,
    WorkDate datetime,
    BrchID int,
    ShiftID int,
    DayOff bit,
    LeaveType nvarchar(50) NULL
);
CREATE TABLE AMEmpLeaveRight (
    EmpID int,
    LeaveYear int,
    LeaveType nvarchar(50),
    RightDays decimal(18,2)
);
-- Seed rows: what the program needs to start and to sell. Branch 2 (BrchCode POSTEST) is the
-- terminal's branch; branch 1 (HQ) is the head office whose stock FrmCutBranch may cut.
-- Logins (plain-text pwd, bcrypt_hash is bcrypt of the same password): hq/1234, postest/1234.
-- PC logins (LoginFormPC): EmpNo 1001/1234 (has staff under him), EmpNo 1002/1234.
INSERT INTO EMBrchGroup (BrchGroupID, InvIssue) VALUES (1, 0);
INSERT INTO EMBrch (BrchID, BrchCode, BrchNameEng, BrchGroupID, TargetTypeID, LocationFlag, BrchBenefit, OmniChannel, BrchTA, Active, HeadOffice, ParentBrchID, BrchGrade, BrchTypeID, CountStk) VALUES (1, 'HQ', 'HQ', 1, 0, 0, 0, 1, 1, 1, 1, NULL, 'A', 1002, 1);
INSERT INTO EMBrch (BrchID, BrchCode, BrchNameEng, BrchGroupID, TargetTypeID, LocationFlag, BrchBenefit, OmniChannel, BrchTA, Active, HeadOffice, ParentBrchID, BrchGrade, BrchTypeID, CountStk) VALUES (2, 'POSTEST', 'POSTEST', 1, 0, 0, 0, 1, 1, 1, 0, NULL, 'A', 1000, 1);
INSERT INTO EMBrchOnline (BrchOnlineID, BrchOnlineCode, BrchID, Active) VALUES (1000, 'STORE', 2, 1);
INSERT INTO EMBrchOnline (BrchOnlineID, BrchOnlineCode, BrchID, Active) VALUES (1001, 'LINE', 2, 1);
INSERT INTO EMCust (CustID, CustCode, CustName) VALUES (1, 'CASH', N'ลูกค้าเงินสด');
INSERT INTO EMInve (InveID, InveCode, InveNameEng, BrchID, Inactive) VALUES (1, 'HQ', 'HQ', 1, 'A');
INSERT INTO EMInve (InveID, InveCode, InveNameEng, BrchID, Inactive) VALUES (2, 'POSTEST', 'POSTEST', 2, 'A');
INSERT INTO EMLoca (LocaID, InveID, LocaCode, Inactive) VALUES (1, 1, 'HQ', 'A');
INSERT INTO EMLoca (LocaID, InveID, LocaCode, Inactive) VALUES (2, 2, 'POSTEST', 'A');
INSERT INTO POSOption (BrchID, CustID, InveID, SelfCashier, OnTopRound, Print_Slip, Print_Slip_Brand, Print_Slip_Stub, Print_Inv, Print_Shipping, Send_SMS, CouponCode, INVIssue, MinusCanSale) VALUES (1, 1, 1, 0, 0, 0, '', 0, 0, 0, 0, 0, 0, 1);
INSERT INTO POSOption (BrchID, CustID, InveID, SelfCashier, OnTopRound, Print_Slip, Print_Slip_Brand, Print_Slip_Stub, Print_Inv, Print_Shipping, Send_SMS, CouponCode, INVIssue, MinusCanSale) VALUES (2, 1, 2, 0, 0, 0, '', 0, 0, 0, 0, 0, 0, 1);
INSERT INTO security_users (userid, name, pwd, description, user_type, POS, BrchID, EmpID, bcrypt_hash) VALUES (1, 'hq', '1234', 'HQ Cashier', 0, 1, 1, 1, '$2b$10$Gw4vPutgZ0cABsizyxlC6Od2XcWo/cQegKOj7WzzreVVqd5th3xqS');
INSERT INTO security_users (userid, name, pwd, description, user_type, POS, BrchID, EmpID, bcrypt_hash) VALUES (2, 'postest', '1234', 'POSTEST Cashier', 0, 1, 2, 2, '$2b$10$692eDJLk4qt8y9WgOtfu2OGJ2kJnZ75fz0KrNrDJ4Uq5w14uCGSKS');
INSERT INTO security_users_per (userid, pHR_FingerReg) VALUES (1, 1);
INSERT INTO security_users_per (userid, pHR_FingerReg) VALUES (2, 0);
INSERT INTO ICDocuTypeHD (DocuType, DocuTypeName) VALUES (107, N'ขายสินค้า');
INSERT INTO ICDocuTypeHD (DocuType, DocuTypeName) VALUES (109, N'รับคืนสินค้า');
INSERT INTO ICDocuTypeHD (DocuType, DocuTypeName) VALUES (115, N'เปลี่ยนสินค้า');
INSERT INTO ICDocuTypeHD (DocuType, DocuTypeName) VALUES (707, N'ปรับปรุงสต็อก');
INSERT INTO ICDocuTypeHD (DocuType, DocuTypeName) VALUES (710, N'โอนสินค้า');
INSERT INTO ICDocuTypeHD (DocuType, DocuTypeName) VALUES (752, N'กำหนดราคา');
INSERT INTO ICDocuTypeDT (DocuType, DocuTypeCode, DocuTypeDesc) VALUES (107, 0, N'ขาย');
INSERT INTO ICDocuTypeDT (DocuType, DocuTypeCode, DocuTypeDesc) VALUES (109, 0, N'รับคืน');
INSERT INTO ICDocuTypeDT (DocuType, DocuTypeCode, DocuTypeDesc) VALUES (115, 0, N'เปลี่ยน');
INSERT INTO ICDocuTypeDT (DocuType, DocuTypeCode, DocuTypeDesc) VALUES (707, 1, N'ปรับเพิ่ม');
INSERT INTO ICDocuTypeDT (DocuType, DocuTypeCode, DocuTypeDesc) VALUES (707, 2, N'ปรับลด');
INSERT INTO ICDocuTypeDT (DocuType, DocuTypeCode, DocuTypeDesc) VALUES (710, 1, N'รับโอน');
INSERT INTO ICDocuTypeDT (DocuType, DocuTypeCode, DocuTypeDesc) VALUES (710, 2, N'โอนออก');
INSERT INTO AMPaymentChannel (PaymentID, PaymentCode, PaymentName, isCash, PointRedeemFlag, Active, PaymentSort) VALUES (1, 'CASH', N'เงินสด', 1, 0, 1, 1);
INSERT INTO AMPaymentChannel (PaymentID, PaymentCode, PaymentName, isCash, PointRedeemFlag, Active, PaymentSort) VALUES (2, 'CREDIT', N'บัตรเครดิต', 0, 0, 1, 2);
INSERT INTO AMPaymentChannel (PaymentID, PaymentCode, PaymentName, isCash, PointRedeemFlag, Active, PaymentSort) VALUES (4, 'QR', 'QR PromptPay', 0, 0, 1, 3);
INSERT INTO AMPaymentChannel (PaymentID, PaymentCode, PaymentName, isCash, PointRedeemFlag, Active, PaymentSort) VALUES (6, 'ALIPAY', 'AliPay', 0, 0, 1, 4);
INSERT INTO AMPaymentChannel (PaymentID, PaymentCode, PaymentName, isCash, PointRedeemFlag, Active, PaymentSort) VALUES (7, 'WECHAT', 'WeChat Pay', 0, 0, 1, 5);
INSERT INTO AMPaymentChannel (PaymentID, PaymentCode, PaymentName, isCash, PointRedeemFlag, Active, PaymentSort) VALUES (0, 'POINT', N'แลกคะแนน', 0, 1, 1, 6);
INSERT INTO EMGoodUnit (GoodUnitID, GoodUnitCode) VALUES (1, 'PCS');
INSERT INTO EMGoodGroup (GoodGroupID, GoodGroupCode, GoodGroupName) VALUES (1, 'TOP', N'เสื้อ');
INSERT INTO EMGoodGroup (GoodGroupID, GoodGroupCode, GoodGroupName) VALUES (2, 'BTM', N'กางเกง');
INSERT INTO EMGoodGroup (GoodGroupID, GoodGroupCode, GoodGroupName) VALUES (3, 'BAG', N'กระเป๋า');
INSERT INTO EMGoodGrade (GoodGradeID, GoodGradeCode, DiscPer) VALUES (1001, 'A', 0);
INSERT INTO EMGoodGrade (GoodGradeID, GoodGradeCode, DiscPer) VALUES (1003, 'B', 0.3);
INSERT INTO EMGoodClass (GoodClassID, GoodClassCode) VALUES (1, 'SS24');
INSERT INTO EMGoodType (GoodTypeID, GoodTypeName) VALUES (1, N'สินค้าปกติ');
INSERT INTO EMGoodBrand (GoodBrandID, GoodBrandName) VALUES (1, 'SAMPLE');
INSERT INTO EMGoodCate (GoodCateID, GoodCateName) VALUES (1, N'ทั่วไป');
INSERT INTO EMGoodPattn (GoodPattnID, GoodPattnName) VALUES (1, N'เรียบ');
INSERT INTO EMGoodColor (GoodColorID, GoodColorCode, GoodColorName) VALUES (1, 'BLK', N'ดำ');
INSERT INTO EMGoodColor (GoodColorID, GoodColorCode, GoodColorName) VALUES (2, 'WHT', N'ขาว');
INSERT INTO EMGoodColor (GoodColorID, GoodColorCode, GoodColorName) VALUES (3, 'NVY', N'กรมท่า');
INSERT INTO EMGoodColor (GoodColorID, GoodColorCode, GoodColorName) VALUES (4, 'NAT', N'ธรรมชาติ');
INSERT INTO EMGoodSize (GoodSizeID, GoodSizeName) VALUES (1, 'M');
INSERT INTO EMGoodSize (GoodSizeID, GoodSizeName) VALUES (2, 'L');
INSERT INTO EMGoodSize (GoodSizeID, GoodSizeName) VALUES (3, '32');
INSERT INTO EMGoodSize (GoodSizeID, GoodSizeName) VALUES (4, 'F');
INSERT INTO EMGoodDesign (GoodDesignID, GoodDesignCode, ShelfZoneID) VALUES (1, 'TS-001', 1);
INSERT INTO EMGoodDesign (GoodDesignID, GoodDesignCode, ShelfZoneID) VALUES (2, 'PT-002', 1);
INSERT INTO EMGoodDesign (GoodDesignID, GoodDesignCode, ShelfZoneID) VALUES (3, 'BG-003', 1);
INSERT INTO EMGood (GoodID, GoodCode, GoodName1, GoodGroupID, GoodBrandID, GoodCateID, GoodClassID, GoodGradeID, GoodTypeID, GoodPattnID, GoodSizeID, GoodColorID, GoodDesignID, StandardCost) VALUES (1, 'TS-001-BLK-M', N'เสื้อยืด สีดำ ไซส์ M', 1, 1, 1, 1, 1001, 1, 1, 1, 1, 1, 120);
INSERT INTO EMGood (GoodID, GoodCode, GoodName1, GoodGroupID, GoodBrandID, GoodCateID, GoodClassID, GoodGradeID, GoodTypeID, GoodPattnID, GoodSizeID, GoodColorID, GoodDesignID, StandardCost) VALUES (2, 'TS-001-WHT-L', N'เสื้อยืด สีขาว ไซส์ L', 1, 1, 1, 1, 1001, 1, 1, 2, 2, 1, 120);
INSERT INTO EMGood (GoodID, GoodCode, GoodName1, GoodGroupID, GoodBrandID, GoodCateID, GoodClassID, GoodGradeID, GoodTypeID, GoodPattnID, GoodSizeID, GoodColorID, GoodDesignID, StandardCost) VALUES (3, 'PT-002-NVY-32', N'กางเกงยีนส์ สีกรมท่า เอว 32', 2, 1, 1, 1, 1001, 1, 1, 3, 3, 2, 450);
INSERT INTO EMGood (GoodID, GoodCode, GoodName1, GoodGroupID, GoodBrandID, GoodCateID, GoodClassID, GoodGradeID, GoodTypeID, GoodPattnID, GoodSizeID, GoodColorID, GoodDesignID, StandardCost) VALUES (4, 'BG-003-NAT-F', N'กระเป๋าผ้า สีธรรมชาติ', 3, 1, 1, 1, 1003, 1, 1, 4, 4, 3, 60);
INSERT INTO EMGoodMultiUnit (GoodID, GoodUnitID, Barcode) VALUES (1, 1, '8850000000010');
INSERT INTO EMGoodMultiUnit (GoodID, GoodUnitID, Barcode) VALUES (2, 1, '8850000000027');
INSERT INTO EMGoodMultiUnit (GoodID, GoodUnitID, Barcode) VALUES (3, 1, '8850000000034');
INSERT INTO EMGoodMultiUnit (GoodID, GoodUnitID, Barcode) VALUES (4, 1, '8850000000041');
INSERT INTO EMGoodMultiPrice (GoodID, GoodPrice1) VALUES (1, 290);
INSERT INTO EMGoodMultiPrice (GoodID, GoodPrice1) VALUES (2, 290);
INSERT INTO EMGoodMultiPrice (GoodID, GoodPrice1) VALUES (3, 990);
INSERT INTO EMGoodMultiPrice (GoodID, GoodPrice1) VALUES (4, 150);
INSERT INTO EMShelfType (ShelfTypeID, ReservedOut) VALUES (1, 0);
INSERT INTO EMShelf (ShelfID, ShelfBarcode, ShelfTypeID, Floor, Row, Rack, Box, NewProducts, ReservedOut) VALUES (1, 'SH0001', 1, '1', 'A', '01', '01', 1, 0);
-- Opening stock as stock-count adjustments (707, code 1): 50 of each good at HQ on shelf 1,
-- 10 of each at POSTEST. These rows are also the 707 template FrmAdjustStock copies.
INSERT INTO AMStockCountHD (DocuID, DocuNo, DocuDate, CountDate, InveID, Remark, AdjFlag, lastupdate) VALUES (1, 'CT-24010001', '2024-01-01', '2024-01-01', 1, N'ยอดยกมา', 1, '2024-01-01');
INSERT INTO AMStockCountHD (DocuID, DocuNo, DocuDate, CountDate, InveID, Remark, AdjFlag, lastupdate) VALUES (2, 'CT-24010002', '2024-01-01', '2024-01-01', 2, N'ยอดยกมา', 1, '2024-01-01');
INSERT INTO ICStockDetail (GoodID, GoodGradeID, CustID, GoodUnitID2, BrchID, GoodName, InveID, LocaID, GoodStockUnitID, GoodCompareQty, JobFlag, GoodStockRate1, GoodStockRate2, DocuType, DocuTypeCode, GoodQty1, GoodQty2, GoodPrice1, GoodPrice2, GoodStockQty, GoodCost, GoodAmnt, RemaQty, DocuDate, DocuNo, ListNo, DocuID, StockFlag, savetime, StockCalcFlag, ShelfID, OmniFlag) VALUES (1, 1001, 0, 1, 1, N'เสื้อยืด สีดำ ไซส์ M', 1, 1, 1, 0, 'N', 1, 1, 707, 1, 0, 50, 0, 290, 50, 120, 6000, 50, '2024-01-01', 'CT-24010001', 1, 1, 1, '2024-01-01', 'N', 1, 0);
INSERT INTO ICStockDetail (GoodID, GoodGradeID, CustID, GoodUnitID2, BrchID, GoodName, InveID, LocaID, GoodStockUnitID, GoodCompareQty, JobFlag, GoodStockRate1, GoodStockRate2, DocuType, DocuTypeCode, GoodQty1, GoodQty2, GoodPrice1, GoodPrice2, GoodStockQty, GoodCost, GoodAmnt, RemaQty, DocuDate, DocuNo, ListNo, DocuID, StockFlag, savetime, StockCalcFlag, ShelfID, OmniFlag) VALUES (2, 1001, 0, 1, 1, N'เสื้อยืด สีขาว ไซส์ L', 1, 1, 1, 0, 'N', 1, 1, 707, 1, 0, 50, 0, 290, 50, 120, 6000, 50, '2024-01-01', 'CT-24010001', 2, 1, 1, '2024-01-01', 'N', 1, 0);
INSERT INTO ICStockDetail (GoodID, GoodGradeID, CustID, GoodUnitID2, BrchID, GoodName, InveID, LocaID, GoodStockUnitID, GoodCompareQty, JobFlag, GoodStockRate1, GoodStockRate2, DocuType, DocuTypeCode, GoodQty1, GoodQty2, GoodPrice1, GoodPrice2, GoodStockQty, GoodCost, GoodAmnt, RemaQty, DocuDate, DocuNo, ListNo, DocuID, StockFlag, savetime, StockCalcFlag, ShelfID, OmniFlag) VALUES (3, 1001, 0, 1, 1, N'กางเกงยีนส์ สีกรมท่า เอว 32', 1, 1, 1, 0, 'N', 1, 1, 707, 1, 0, 50, 0, 990, 50, 450, 22500, 50, '2024-01-01', 'CT-24010001', 3, 1, 1, '2024-01-01', 'N', 1, 0);
INSERT INTO ICStockDetail (GoodID, GoodGradeID, CustID, GoodUnitID2, BrchID, GoodName, InveID, LocaID, GoodStockUnitID, GoodCompareQty, JobFlag, GoodStockRate1, GoodStockRate2, DocuType, DocuTypeCode, GoodQty1, GoodQty2, GoodPrice1, GoodPrice2, GoodStockQty, GoodCost, GoodAmnt, RemaQty, DocuDate, DocuNo, ListNo, DocuID, StockFlag, savetime, StockCalcFlag, ShelfID, OmniFlag) VALUES (4, 1003, 0, 1, 1, N'กระเป๋าผ้า สีธรรมชาติ', 1, 1, 1, 0, 'N', 1, 1, 707, 1, 0, 50, 0, 150, 50, 60, 3000, 50, '2024-01-01', 'CT-24010001', 4, 1, 1, '2024-01-01', 'N', 1, 0);
INSERT INTO ICStockDetail (GoodID, GoodGradeID, CustID, GoodUnitID2, BrchID, GoodName, InveID, LocaID, GoodStockUnitID, GoodCompareQty, JobFlag, GoodStockRate1, GoodStockRate2, DocuType, DocuTypeCode, GoodQty1, GoodQty2, GoodPrice1, GoodPrice2, GoodStockQty, GoodCost, GoodAmnt, RemaQty, DocuDate, DocuNo, ListNo, DocuID, StockFlag, savetime, StockCalcFlag, ShelfID, OmniFlag) VALUES (1, 1001, 0, 1, 2, N'เสื้อยืด สีดำ ไซส์ M', 2, 2, 1, 0, 'N', 1, 1, 707, 1, 0, 10, 0, 290, 10, 120, 1200, 10, '2024-01-01', 'CT-24010002', 1, 2, 1, '2024-01-01', 'N', NULL, 0);
INSERT INTO ICStockDetail (GoodID, GoodGradeID, CustID, GoodUnitID2, BrchID, GoodName, InveID, LocaID, GoodStockUnitID, GoodCompareQty, JobFlag, GoodStockRate1, GoodStockRate2, DocuType, DocuTypeCode, GoodQty1, GoodQty2, GoodPrice1, GoodPrice2, GoodStockQty, GoodCost, GoodAmnt, RemaQty, DocuDate, DocuNo, ListNo, DocuID, StockFlag, savetime, StockCalcFlag, ShelfID, OmniFlag) VALUES (2, 1001, 0, 1, 2, N'เสื้อยืด สีขาว ไซส์ L', 2, 2, 1, 0, 'N', 1, 1, 707, 1, 0, 10, 0, 290, 10, 120, 1200, 10, '2024-01-01', 'CT-24010002', 2, 2, 1, '2024-01-01', 'N', NULL, 0);
INSERT INTO ICStockDetail (GoodID, GoodGradeID, CustID, GoodUnitID2, BrchID, GoodName, InveID, LocaID, GoodStockUnitID, GoodCompareQty, JobFlag, GoodStockRate1, GoodStockRate2, DocuType, DocuTypeCode, GoodQty1, GoodQty2, GoodPrice1, GoodPrice2, GoodStockQty, GoodCost, GoodAmnt, RemaQty, DocuDate, DocuNo, ListNo, DocuID, StockFlag, savetime, StockCalcFlag, ShelfID, OmniFlag) VALUES (3, 1001, 0, 1, 2, N'กางเกงยีนส์ สีกรมท่า เอว 32', 2, 2, 1, 0, 'N', 1, 1, 707, 1, 0, 10, 0, 990, 10, 450, 4500, 10, '2024-01-01', 'CT-24010002', 3, 2, 1, '2024-01-01', 'N', NULL, 0);
INSERT INTO ICStockDetail (GoodID, GoodGradeID, CustID, GoodUnitID2, BrchID, GoodName, InveID, LocaID, GoodStockUnitID, GoodCompareQty, JobFlag, GoodStockRate1, GoodStockRate2, DocuType, DocuTypeCode, GoodQty1, GoodQty2, GoodPrice1, GoodPrice2, GoodStockQty, GoodCost, GoodAmnt, RemaQty, DocuDate, DocuNo, ListNo, DocuID, StockFlag, savetime, StockCalcFlag, ShelfID, OmniFlag) VALUES (4, 1003, 0, 1, 2, N'กระเป๋าผ้า สีธรรมชาติ', 2, 2, 1, 0, 'N', 1, 1, 707, 1, 0, 10, 0, 150, 10, 60, 600, 10, '2024-01-01', 'CT-24010002', 4, 2, 1, '2024-01-01', 'N', NULL, 0);
INSERT INTO EMMemberType (MemberTypeID, MemberTypeName) VALUES (1, N'สมาชิก');
INSERT INTO EMMemberType (MemberTypeID, MemberTypeName) VALUES (2, 'VIP');
INSERT INTO EMMember (MemberCardNo, FirstName, LastName, Gender, CitizenID, BirthDate, Mobile, Email, Addr1, SubDistrict, District, Province, ZipCode, RegBrchID, RegDate, LastUpdate, MemberTypeID, Activate) VALUES ('1000000001', N'มานี', N'มีนา', 'F', '1101700123456', '1990-01-15', '0812345678', 'manee@example.com', N'99 ถนนพระรามที่ 1', N'ลุมพินี', N'ปทุมวัน', N'กรุงเทพมหานคร', '10330', 2, '2024-01-01', '2024-01-01', 1, 1);
INSERT INTO AMMemberPointTrans (MemberID, RefDocuID, RefDocuDate, RefDocuType, RefDocuNo, BrchID, Sign, NetSales, PointRatio, PointNormal, PointExtra, Remark, LastUpdated) VALUES (1, 0, '2024-01-01', 107, '', 2, 1, 5000, 1, 500, 0, N'ยอดยกมา', '2024-01-01');
INSERT INTO EMOnTop (OnTopID, OnTopCode, OnTopName, OnTopDesc, DateStart, DateEnd, DiscFormula, MinNetSale, KB1, GradeS, GradeSPC, ACC, FullPrice, LimitUse, Active, ForMember, AllBrch, MemberTypeID) VALUES (1, 'MEM5', N'ส่วนลดสมาชิก 5%', N'ส่วนลดสมาชิก 5% ทุกบิล', '2024-01-01', '2099-12-31', '5%', 0, 0, 0, 0, 0, 0, 0, 1, 1, 1, 1);
INSERT INTO AMLostOppoReason (ReasonID, Description, Active) VALUES (1, N'ไม่มีไซส์', 'Y');
INSERT INTO AMLostOppoReason (ReasonID, Description, Active) VALUES (2, N'ไม่มีสีที่ต้องการ', 'Y');
INSERT INTO AMLostOppoReason (ReasonID, Description, Active) VALUES (3, N'ราคาสูงเกินไป', 'Y');
INSERT INTO AMLockDate (LockDate) VALUES ('2023-12-31');
INSERT INTO AMBrandCompare (BrandID, BrandName, Active) VALUES (1, 'Brand A', 1);
INSERT INTO AMBrandCompare (BrandID, BrandName, Active) VALUES (2, 'Brand B', 1);
INSERT INTO AMBrandCompare (BrandID, BrandName, Active) VALUES (3, 'Brand C', 1);
INSERT INTO AMAddress (Province_ID, Province_Name, Amphur, District, PostCode) VALUES (10, N'กรุงเทพมหานคร', N'บางรัก', N'มหาพฤฒาราม', '10500');
INSERT INTO AMAddress (Province_ID, Province_Name, Amphur, District, PostCode) VALUES (10, N'กรุงเทพมหานคร', N'บางรัก', N'สีลม', '10500');
INSERT INTO AMAddress (Province_ID, Province_Name, Amphur, District, PostCode) VALUES (10, N'กรุงเทพมหานคร', N'บางรัก', N'สุริยวงศ์', '10500');
INSERT INTO AMAddress (Province_ID, Province_Name, Amphur, District, PostCode) VALUES (10, N'กรุงเทพมหานคร', N'บางรัก', N'บางรัก', '10500');
INSERT INTO AMAddress (Province_ID, Province_Name, Amphur, District, PostCode) VALUES (10, N'กรุงเทพมหานคร', N'บางรัก', N'สี่พระยา', '10500');
INSERT INTO AMAddress (Province_ID, Province_Name, Amphur, District, PostCode) VALUES (10, N'กรุงเทพมหานคร', N'ปทุมวัน', N'รองเมือง', '10330');
INSERT INTO AMAddress (Province_ID, Province_Name, Amphur, District, PostCode) VALUES (10, N'กรุงเทพมหานคร', N'ปทุมวัน', N'วังใหม่', '10330');
INSERT INTO AMAddress (Province_ID, Province_Name, Amphur, District, PostCode) VALUES (10, N'กรุงเทพมหานคร', N'ปทุมวัน', N'ปทุมวัน', '10330');
INSERT INTO AMAddress (Province_ID, Province_Name, Amphur, District, PostCode) VALUES (10, N'กรุงเทพมหานคร', N'ปทุมวัน', N'ลุมพินี', '10330');
INSERT INTO AMAddress (Province_ID, Province_Name, Amphur, District, PostCode) VALUES (12, N'นนทบุรี', N'เมืองนนทบุรี', N'สวนใหญ่', '11000');
INSERT INTO AMAddress (Province_ID, Province_Name, Amphur, District, PostCode) VALUES (12, N'นนทบุรี', N'เมืองนนทบุรี', N'ตลาดขวัญ', '11000');
INSERT INTO AMAddress (Province_ID, Province_Name, Amphur, District, PostCode) VALUES (12, N'นนทบุรี', N'เมืองนนทบุรี', N'บางกระสอ', '11000');
INSERT INTO AMEmpData (EmpID, EmpNo, FirstName, LastName, NickName, EmpUplineID, Resigned, Terminated) VALUES (1, 1001, N'สมชาย', N'ใจดี', N'ชาย', 0, 0, 0);
INSERT INTO AMEmpData (EmpID, EmpNo, FirstName, LastName, NickName, EmpUplineID, Resigned, Terminated) VALUES (2, 1002, N'สมหญิง', N'รักงาน', N'หญิง', 1, 0, 0);
INSERT INTO AMEmpPer (EmpID, Password, PC, Admin, ActiveFlag) VALUES (1, '1234', 1, 0, 1);
INSERT INTO AMEmpPer (EmpID, Password, PC, Admin, ActiveFlag) VALUES (2, '1234', 1, 0, 1);
INSERT INTO AMEmpShift (ShiftID, ShiftCode, ShiftName) VALUES (0, '0', N'ปกติ');
INSERT INTO AMEmpShift (ShiftID, ShiftCode, ShiftName) VALUES (1, '1', N'กะเช้า');
INSERT INTO AMEmpShift (ShiftID, ShiftCode, ShiftName) VALUES (2, '2', N'กะบ่าย');
INSERT INTO AMEmpBrchTime (BrchID, ShiftID, WeekdayCode, Weekday, Start1, Stop1, Start2, Stop2, Start3, Stop3, InLateAllow, OutEarlyAllow, InLateCutOTBegin, InLateCutOTInterval, OutEarlyCutOTBegin, OutEarlyCutOTInterval) VALUES (2, 0, 0, 'Sunday', '10:00:00', '14:00:00', '14:00:00', '18:00:00', '18:00:00', '22:00:00', 5, 0, 15, 30, 1, 30);
INSERT INTO AMEmpBrchTime (BrchID, ShiftID, WeekdayCode, Weekday, Start1, Stop1, Start2, Stop2, Start3, Stop3, InLateAllow, OutEarlyAllow, InLateCutOTBegin, InLateCutOTInterval, OutEarlyCutOTBegin, OutEarlyCutOTInterval) VALUES (2, 0, 1, 'Monday', '10:00:00', '14:00:00', '14:00:00', '18:00:00', '18:00:00', '22:00:00', 5, 0, 15, 30, 1, 30);
INSERT INTO AMEmpBrchTime (BrchID, ShiftID, WeekdayCode, Weekday, Start1, Stop1, Start2, Stop2, Start3, Stop3, InLateAllow, OutEarlyAllow, InLateCutOTBegin, InLateCutOTInterval, OutEarlyCutOTBegin, OutEarlyCutOTInterval) VALUES (2, 0, 2, 'Tuesday', '10:00:00', '14:00:00', '14:00:00', '18:00:00', '18:00:00', '22:00:00', 5, 0, 15, 30, 1, 30);
INSERT INTO AMEmpBrchTime (BrchID, ShiftID, WeekdayCode, Weekday, Start1, Stop1, Start2, Stop2, Start3, Stop3, InLateAllow, OutEarlyAllow, InLateCutOTBegin, InLateCutOTInterval, OutEarlyCutOTBegin, OutEarlyCutOTInterval) VALUES (2, 0, 3, 'Wednesday', '10:00:00', '14:00:00', '14:00:00', '18:00:00', '18:00:00', '22:00:00', 5, 0, 15, 30, 1, 30);
INSERT INTO AMEmpBrchTime (BrchID, ShiftID, WeekdayCode, Weekday, Start1, Stop1, Start2, Stop2, Start3, Stop3, InLateAllow, OutEarlyAllow, InLateCutOTBegin, InLateCutOTInterval, OutEarlyCutOTBegin, OutEarlyCutOTInterval) VALUES (2, 0, 4, 'Thursday', '10:00:00', '14:00:00', '14:00:00', '18:00:00', '18:00:00', '22:00:00', 5, 0, 15, 30, 1, 30);
INSERT INTO AMEmpBrchTime (BrchID, ShiftID, WeekdayCode, Weekday, Start1, Stop1, Start2, Stop2, Start3, Stop3, InLateAllow, OutEarlyAllow, InLateCutOTBegin, InLateCutOTInterval, OutEarlyCutOTBegin, OutEarlyCutOTInterval) VALUES (2, 0, 5, 'Friday', '10:00:00', '14:00:00', '14:00:00', '18:00:00', '18:00:00', '22:00:00', 5, 0, 15, 30, 1, 30);
INSERT INTO AMEmpBrchTime (BrchID, ShiftID, WeekdayCode, Weekday, Start1, Stop1, Start2, Stop2, Start3, Stop3, InLateAllow, OutEarlyAllow, InLateCutOTBegin, InLateCutOTInterval, OutEarlyCutOTBegin, OutEarlyCutOTInterval) VALUES (2, 0, 6, 'Saturday', '10:00:00', '14:00:00', '14:00:00', '18:00:00', '18:00:00', '22:00:00', 5, 0, 15, 30, 1, 30);
-- Transfers. 1001: a box sent from HQ to POSTEST, waiting to be received (FrmICRecvGoods,
-- FrmICRecvGoods_By_One). 1002 and 1003: two boxes of one RTV returned from POSTEST to HQ, dated the
-- day the database is made so FrmSelectRTVDoc's default month lists them (FrmICRTV).
INSERT INTO AMICTrfDoc (TrfDocuID, TrfDocuNo, ShipDate, BrchID, DestBrchID, DestInveID, DestLocaID) VALUES (1, 'TRF-24020001', '2024-02-02', 1, 2, 2, 2);
INSERT INTO ICStockHD (DocuID, BrchID, DocRefID, BoxNo, DocuType, DocuTypeCode, DocuDate, DocuNo, Remark1, StockFlag, TransferFlag, RemaAmnt, ICFlag, GLFlag, DocuStatus, AppvFlag, CancelFlag, PostGL, ComName, AccDocRefNo, TransitFlag) VALUES (1001, 1, 1, 1, 710, 2, '2024-02-01', 'BOXO-24020001', N'กล่อง 1', -1, 'N', 0, 'N', 'N', 'N', 'C', 'N', 'N', 'HQ', 'INV-24020001', 0);
INSERT INTO ICStockTransfer (DocuID, ListNo, SrceBrchID, DestBrchID, DestInveID, DestLocaID, GoodID, GoodUnitID2, GoodQty2, GoodRemaQty2, GoodStockRemaQty, SrceFlag, StockFlag, PostStock) VALUES (1001, 1, 1, 2, 2, 2, 1, 1, 5, 5, 5, 'N', -1, 'Y');
INSERT INTO ICStockTransfer (DocuID, ListNo, SrceBrchID, DestBrchID, DestInveID, DestLocaID, GoodID, GoodUnitID2, GoodQty2, GoodRemaQty2, GoodStockRemaQty, SrceFlag, StockFlag, PostStock) VALUES (1001, 2, 1, 2, 2, 2, 3, 1, 2, 2, 2, 'N', -1, 'Y');
INSERT INTO ICStockDetail (GoodID, GoodGradeID, GoodUnitID2, BrchID, GoodName, InveID, LocaID, DocuType, DocuTypeCode, GoodQty2, GoodPrice2, GoodCost, RemaQty, DocuDate, DocuNo, ListNo, DocuID, StockFlag, savetime) VALUES (1, 1001, 1, 1, N'เสื้อยืด สีดำ ไซส์ M', 1, 1, 710, 2, 5, 290, 120, -5, '2024-02-01', 'BOXO-24020001', 1, 1001, -1, '2024-02-01');
INSERT INTO ICStockDetail (GoodID, GoodGradeID, GoodUnitID2, BrchID, GoodName, InveID, LocaID, DocuType, DocuTypeCode, GoodQty2, GoodPrice2, GoodCost, RemaQty, DocuDate, DocuNo, ListNo, DocuID, StockFlag, savetime) VALUES (3, 1001, 1, 1, N'กางเกงยีนส์ สีกรมท่า เอว 32', 1, 1, 710, 2, 2, 990, 450, -2, '2024-02-01', 'BOXO-24020001', 2, 1001, -1, '2024-02-01');
INSERT INTO ICStockHD (DocuID, BrchID, BoxNo, DocuType, DocuTypeCode, DocuDate, DocuNo, Remark2, StockFlag, TransferFlag, DocuStatus, RTVNo, DeliveryDate) VALUES (1002, 2, 1, 710, 2, GETDATE(), 'BOXR-0001', N'คืนสินค้าชำรุด', -1, 'N', 'N', 'RTV-0001', GETDATE());
INSERT INTO ICStockHD (DocuID, BrchID, BoxNo, DocuType, DocuTypeCode, DocuDate, DocuNo, Remark2, StockFlag, TransferFlag, DocuStatus, RTVNo, DeliveryDate) VALUES (1003, 2, 2, 710, 2, GETDATE(), 'BOXR-0002', N'คืนสินค้าชำรุด', -1, 'N', 'N', 'RTV-0001', GETDATE());
INSERT INTO ICStockTransfer (DocuID, ListNo, SrceBrchID, DestBrchID, DestInveID, DestLocaID, GoodID, GoodUnitID2, GoodQty2, GoodRemaQty2, GoodStockRemaQty, SrceFlag, StockFlag, PostStock) VALUES (1002, 1, 2, 1, 1, 1, 2, 1, 3, 3, 3, 'N', -1, 'Y');
INSERT INTO ICStockTransfer (DocuID, ListNo, SrceBrchID, DestBrchID, DestInveID, DestLocaID, GoodID, GoodUnitID2, GoodQty2, GoodRemaQty2, GoodStockRemaQty, SrceFlag, StockFlag, PostStock) VALUES (1003, 1, 2, 1, 1, 1, 4, 1, 1, 1, 1, 'N', -1, 'Y');
