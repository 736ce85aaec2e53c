-- ELLEVIO template database for SQLite, the replacement for the Jet file ELLEVIO.mdb.
-- Build it with: sqlite3 ELLEVIO.mdb < ELLEVIO.sql   (the ADODB stand-in, stubs/ADODB, opens it).
-- Schema and seed rows are derived from the program's code; file:line references are to this folder.
-- Type names are chosen for Mono.Data.Sqlite's declared-type mapping:
--   VARCHAR/MEMO -> String, INT -> Int32 (Jet Long), SMALLINT -> Int16 (Jet Integer),
--   CURRENCY -> Decimal (Jet Currency), DATETIME -> DateTime, BOOLEAN -> Boolean (0/1).
-- Text columns are COLLATE NOCASE because Jet compares text case-insensitively.
-- Dates must be stored as text 'yyyy-MM-dd HH:mm:ss' (Mono.Data.Sqlite's own format), so that
-- translated #yyyy/MM/dd# literals ('yyyy-MM-dd 00:00:00') compare correctly.
-- Tables without a declared key rely on SQLite's implicit rowid for Recordset Update/Delete.
PRAGMA foreign_keys = OFF;

-- Single-row settings table (InitialSettings.vb GetInitialSettings, SetTrialFTD, SetFUD, GetFUD).
-- Country_Curr / FTD / FUD were added by DBVersionUpgrade (InitialSettings.vb:547,552,556).
CREATE TABLE InitialSettings (
    CompanyName VARCHAR(255) COLLATE NOCASE,
    CompanyStreet VARCHAR(255) COLLATE NOCASE,
    CompanyCity VARCHAR(255) COLLATE NOCASE,
    CompanyZipCode VARCHAR(255) COLLATE NOCASE,
    CompanyCountry VARCHAR(255) COLLATE NOCASE,
    CompanyPhoneNo VARCHAR(255) COLLATE NOCASE,
    CompanyFaxNo VARCHAR(255) COLLATE NOCASE,
    CompanyEmail VARCHAR(255) COLLATE NOCASE,
    CompanyWebsite VARCHAR(255) COLLATE NOCASE,
    CompanySet BOOLEAN NOT NULL DEFAULT 0,
    COASet BOOLEAN NOT NULL DEFAULT 0,
    OBSet BOOLEAN NOT NULL DEFAULT 0,
    OBMth VARCHAR(255) COLLATE NOCASE,
    OBYear VARCHAR(255) COLLATE NOCASE,
    OBFirstDay DATETIME,
    AccountsSet BOOLEAN NOT NULL DEFAULT 0,
    FYSet BOOLEAN NOT NULL DEFAULT 0,
    TaxRate CURRENCY DEFAULT 0,
    ELLEVIO_DBVersion VARCHAR(255) COLLATE NOCASE,
    Country_Curr VARCHAR(255) COLLATE NOCASE,
    FTD DATETIME,
    FUD DATETIME
);

-- Fiscal month map (InitialSettings.vb:128-169). Index = position in fiscal year, MthNo = calendar month.
CREATE TABLE TimePeriod (
    "Index" INT NOT NULL PRIMARY KEY,
    H1_H2 VARCHAR(255) COLLATE NOCASE,
    Quarter VARCHAR(255) COLLATE NOCASE,
    Mth VARCHAR(255) COLLATE NOCASE,
    MthNo INT
);

-- FY is a numeric string ('2025'); CDbl(FY)+1 is used (GlobalSubs.vb:257). Status 'Locked' blocks posting; OB_CF/OB_Refresh are 'Y'/'N'.
CREATE TABLE FiscalYears (
    FY VARCHAR(50) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Status VARCHAR(255) COLLATE NOCASE,
    FirstDayinFY DATETIME,
    LastDayinFY DATETIME,
    OB_CF VARCHAR(255) COLLATE NOCASE,
    OB_Refresh VARCHAR(255) COLLATE NOCASE
);

-- Currency/culture list (GlobalSubs.vb:120-136). Copied from the template DB by DBVersionUpgrade < 10011.
CREATE TABLE Curr (
    Country_Curr VARCHAR(255) COLLATE NOCASE NOT NULL PRIMARY KEY,
    CultureInfo_Code VARCHAR(255) COLLATE NOCASE
);

-- Help tree (DocumentationIndex_Frm.vb). Read from the TEMPLATE database (PFFolderPath & DBFileName),
-- not the user database. FormName..TopicOrder come from the typed DataSet (ELLEVIODataSet.8.Designer.vb:60-70);
-- Category, Subcategory, LineOrder, URL and Type 'Main'/'Sub' are what the code uses.
CREATE TABLE Help_Index (
    FormName VARCHAR(50) COLLATE NOCASE,
    Keywords VARCHAR(255) COLLATE NOCASE,
    Topic VARCHAR(50) COLLATE NOCASE,
    Description MEMO COLLATE NOCASE,
    Type VARCHAR(50) COLLATE NOCASE,
    TopicOrder INT,
    Category VARCHAR(255) COLLATE NOCASE,
    Subcategory VARCHAR(255) COLLATE NOCASE,
    LineOrder INT,
    URL VARCHAR(255) COLLATE NOCASE
);

-- Per-user report/UI settings, one row per (UserName, Name) (FinancialStatements_Frm.6.vb:23-76).
-- TBoolean/TString/TInteger are used by the code; "Boolean","String","Integer","Decimal" only exist in the
-- typed DataSet (ELLEVIODataSet.13.Designer.vb:383-405, older layout); TDecimal is inferred by analogy.
CREATE TABLE Settings (
    UserName VARCHAR(255) COLLATE NOCASE,
    Name VARCHAR(50) COLLATE NOCASE,
    Type VARCHAR(50) COLLATE NOCASE,
    TBoolean BOOLEAN,
    TString VARCHAR(255) COLLATE NOCASE,
    TInteger INT,
    TDecimal CURRENCY,
    "Boolean" BOOLEAN,
    "String" VARCHAR(50) COLLATE NOCASE,
    "Integer" INT,
    "Decimal" CURRENCY
);

-- Only in the typed DataSet (ELLEVIODataSet.11.Designer.vb:200-224); no code reads it.
CREATE TABLE Profile (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    "Profile Name" VARCHAR(50) COLLATE NOCASE,
    "Profile Description" VARCHAR(50) COLLATE NOCASE,
    "Company Name" VARCHAR(50) COLLATE NOCASE,
    "Account ID" VARCHAR(50) COLLATE NOCASE,
    Password VARCHAR(50) COLLATE NOCASE,
    PassReq BOOLEAN
);

-- Credit-card payee -> expense Acc_ID (GlobalSubs.vb:726-768, used by CreditCard_Frm.vb:243,463).
CREATE TABLE Payee_Expense_Mapping (
    Payee VARCHAR(255) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Expense_ID VARCHAR(255) COLLATE NOCASE
);

-- Chart of accounts (ELLEVIODataSet.4.Designer.vb:13-71). Type 'Group'/'Account'; Level = depth 0..3;
-- LevelA 0 = balance sheet, 1 = P&L; Level0..Level3 = pre-order sort keys; Stat_Type 'Balance Sheet'/'Profit & Loss';
-- Cat Asset/Liability/Equity/Cost/Revenue/Expense/Tax; Tag 'Customer'/'Cash'/'Expense'; ParentName = parent's Account.
CREATE TABLE COA (
    Acc_ID VARCHAR(255) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Account VARCHAR(255) COLLATE NOCASE,
    Acc_Desc VARCHAR(255) COLLATE NOCASE,
    Level INT,
    LevelA INT,
    Level0 INT,
    Level1 INT,
    Level2 INT,
    Level3 INT,
    "Index" INT,
    Parent VARCHAR(255) COLLATE NOCASE,
    ParentName VARCHAR(255) COLLATE NOCASE,
    Type VARCHAR(255) COLLATE NOCASE,
    Profile VARCHAR(255) COLLATE NOCASE,
    Stat_Type VARCHAR(255) COLLATE NOCASE,
    Cat VARCHAR(255) COLLATE NOCASE,
    Status VARCHAR(255) COLLATE NOCASE,
    Date_Opened DATETIME,
    OB CURRENCY,
    OB_Period DATETIME,
    Tag VARCHAR(255) COLLATE NOCASE,
    Field1 VARCHAR(255) COLLATE NOCASE
);

-- Customer address card keyed by the customer's COA Acc_ID (SI_Frm.4.vb:40-60, SO_Frm.3.vb:40-58).
CREATE TABLE Customers_Details (
    Acc_ID VARCHAR(255) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Customer_ID VARCHAR(255) COLLATE NOCASE,
    CustCompanyName VARCHAR(255) COLLATE NOCASE,
    CustStreet VARCHAR(255) COLLATE NOCASE,
    CustCity VARCHAR(255) COLLATE NOCASE,
    CustZipCode VARCHAR(255) COLLATE NOCASE,
    CustCountry VARCHAR(255) COLLATE NOCASE,
    CustPhoneNo VARCHAR(255) COLLATE NOCASE,
    CustFaxNo VARCHAR(255) COLLATE NOCASE
);

-- Monthly net movement per leaf account and FY; OB = opening balance (GlobalSubs.vb:202-281).
CREATE TABLE Movements (
    Acc_ID VARCHAR(255) COLLATE NOCASE NOT NULL,
    FiscalYear VARCHAR(255) COLLATE NOCASE NOT NULL,
    OB CURRENCY,
    Period1 CURRENCY,
    Period2 CURRENCY,
    Period3 CURRENCY,
    Period4 CURRENCY,
    Period5 CURRENCY,
    Period6 CURRENCY,
    Period7 CURRENCY,
    Period8 CURRENCY,
    Period9 CURRENCY,
    Period10 CURRENCY,
    Period11 CURRENCY,
    Period12 CURRENCY,
    PRIMARY KEY (Acc_ID, FiscalYear)
);

-- Running month-end balance per leaf account and FY (GlobalSubs.vb:504-612).
CREATE TABLE Balances (
    Acc_ID VARCHAR(255) COLLATE NOCASE NOT NULL,
    FiscalYear VARCHAR(255) COLLATE NOCASE NOT NULL,
    OB CURRENCY,
    Period1 CURRENCY,
    Period2 CURRENCY,
    Period3 CURRENCY,
    Period4 CURRENCY,
    Period5 CURRENCY,
    Period6 CURRENCY,
    Period7 CURRENCY,
    Period8 CURRENCY,
    Period9 CURRENCY,
    Period10 CURRENCY,
    Period11 CURRENCY,
    Period12 CURRENCY,
    PRIMARY KEY (Acc_ID, FiscalYear)
);

-- Header of every document. Trans_ID = FY & '-' & Type & '-' & Trans_No; Type JE/GE/SI/SO/RC/CM.
CREATE TABLE Transactions (
    Trans_ID VARCHAR(250) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Trans_No INT,
    Fiscal_Year VARCHAR(255) COLLATE NOCASE,
    Type VARCHAR(255) COLLATE NOCASE,
    Date_Created DATETIME,
    Created_By VARCHAR(255) COLLATE NOCASE,
    Trans_Date DATETIME,
    Amount CURRENCY,
    Trans_Desc VARCHAR(255) COLLATE NOCASE,
    Last_Updated DATETIME,
    Origin VARCHAR(255) COLLATE NOCASE
);

-- General ledger lines, several per Trans_ID (no key; rowid). TransMonth = fiscal month index.
-- Tax_Position is not in the DataSet; it is written by GE_Frm.6.vb:87,120 and sorted on in GE_Frm.7.vb:41.
CREATE TABLE GL (
    Acc_ID VARCHAR(255) COLLATE NOCASE,
    Trans_Type VARCHAR(255) COLLATE NOCASE,
    Trans_ID VARCHAR(250) COLLATE NOCASE,
    Description VARCHAR(255) COLLATE NOCASE,
    Trans_Date DATETIME,
    Fiscal_Year VARCHAR(255) COLLATE NOCASE,
    TransMonth INT,
    Debit CURRENCY,
    Credit CURRENCY,
    Line_Desc VARCHAR(255) COLLATE NOCASE,
    Line_Position INT,
    DrCr VARCHAR(255) COLLATE NOCASE,
    Tax_Position INT
);

-- General (expense/vendor) entry header (GE_Frm.6.vb:167-189).
CREATE TABLE GE (
    Trans_ID VARCHAR(250) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Trans_No INT,
    Trans_Date DATETIME,
    Fiscal_Year VARCHAR(255) COLLATE NOCASE,
    Trans_Desc VARCHAR(255) COLLATE NOCASE,
    Trans_Type VARCHAR(255) COLLATE NOCASE,
    Invoice_No VARCHAR(255) COLLATE NOCASE,
    InvoiceDue_Date DATETIME,
    Check_No VARCHAR(255) COLLATE NOCASE,
    CheckDue_Date DATETIME
);

-- Only in the typed DataSet (ELLEVIODataSet.9.Designer.vb:355-363); no code reads it.
CREATE TABLE JE_Entries (
    Trans_ID INT NOT NULL PRIMARY KEY,
    Trans_Date DATETIME,
    Trans_Description VARCHAR(255) COLLATE NOCASE
);

-- Sales order header (SO_Frm.7.vb:115-140). Status 'Open'/'Invoiced'.
CREATE TABLE SO (
    Trans_ID VARCHAR(250) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Trans_No INT,
    Trans_Date DATETIME,
    Fiscal_Year VARCHAR(255) COLLATE NOCASE,
    Trans_Desc VARCHAR(255) COLLATE NOCASE,
    SO_No VARCHAR(255) COLLATE NOCASE,
    SO_Date DATETIME,
    Customer_ID VARCHAR(255) COLLATE NOCASE,
    CustomerAcc VARCHAR(255) COLLATE NOCASE,
    CustomerAcc_ID VARCHAR(255) COLLATE NOCASE,
    SalesAcc VARCHAR(255) COLLATE NOCASE,
    SalesAcc_ID VARCHAR(255) COLLATE NOCASE,
    Salesperson VARCHAR(255) COLLATE NOCASE,
    Job VARCHAR(255) COLLATE NOCASE,
    Payment_Terms VARCHAR(255) COLLATE NOCASE,
    Due_Date DATETIME,
    Subtotal CURRENCY,
    Tax CURRENCY,
    Total CURRENCY,
    Status VARCHAR(255) COLLATE NOCASE
);

-- Sales invoice header (SI_Frm.8.vb:83-111). Status 'Open'/'Partially Paid'/'Paid'.
CREATE TABLE SI (
    Trans_ID VARCHAR(250) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Trans_No INT,
    Trans_Date DATETIME,
    Fiscal_Year VARCHAR(255) COLLATE NOCASE,
    Trans_Desc VARCHAR(255) COLLATE NOCASE,
    SO_ID VARCHAR(255) COLLATE NOCASE,
    SI_No VARCHAR(255) COLLATE NOCASE,
    SI_Date DATETIME,
    Customer_ID VARCHAR(255) COLLATE NOCASE,
    CustomerAcc VARCHAR(255) COLLATE NOCASE,
    CustomerAcc_ID VARCHAR(255) COLLATE NOCASE,
    SalesAcc VARCHAR(255) COLLATE NOCASE,
    SalesAcc_ID VARCHAR(255) COLLATE NOCASE,
    Salesperson VARCHAR(255) COLLATE NOCASE,
    Job VARCHAR(255) COLLATE NOCASE,
    Payment_Terms VARCHAR(255) COLLATE NOCASE,
    Due_Date DATETIME,
    Subtotal CURRENCY,
    Tax CURRENCY,
    Total CURRENCY,
    Status VARCHAR(255) COLLATE NOCASE,
    AmtPaid CURRENCY DEFAULT 0
);

-- Credit memo header (CM_Frm.6.vb:290-318); not in the DataSet, copied by DBVersionUpgrade < 10008.
CREATE TABLE CM (
    Trans_ID VARCHAR(250) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Trans_No INT,
    Trans_Date DATETIME,
    Fiscal_Year VARCHAR(255) COLLATE NOCASE,
    Trans_Desc VARCHAR(255) COLLATE NOCASE,
    CM_No VARCHAR(255) COLLATE NOCASE,
    CM_Date DATETIME,
    Customer_ID VARCHAR(255) COLLATE NOCASE,
    CustomerAcc_ID VARCHAR(255) COLLATE NOCASE,
    SalesAcc_ID VARCHAR(255) COLLATE NOCASE,
    Job VARCHAR(255) COLLATE NOCASE,
    Subtotal CURRENCY,
    Tax CURRENCY,
    Total CURRENCY,
    Status VARCHAR(255) COLLATE NOCASE
);

-- Receipt header (RC_Frm.6.vb:87-108). Due_Date was Text, changed to Date by DBVersionUpgrade < 10016.
CREATE TABLE RC (
    Trans_ID VARCHAR(250) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Trans_No INT,
    Trans_Date DATETIME,
    Fiscal_Year VARCHAR(255) COLLATE NOCASE,
    Trans_Desc VARCHAR(255) COLLATE NOCASE,
    CustomerAcc VARCHAR(255) COLLATE NOCASE,
    CustomerAcc_ID VARCHAR(255) COLLATE NOCASE,
    CashAcc VARCHAR(255) COLLATE NOCASE,
    CashAcc_ID VARCHAR(255) COLLATE NOCASE,
    ReceiptType VARCHAR(255) COLLATE NOCASE,
    RC_No VARCHAR(255) COLLATE NOCASE,
    RC_Date DATETIME,
    CheckNo VARCHAR(255) COLLATE NOCASE,
    CustomerBank VARCHAR(255) COLLATE NOCASE,
    Due_Date DATETIME,
    Status VARCHAR(255) COLLATE NOCASE,
    Amount CURRENCY
);

-- Sales order lines (SODataTable.Designer.vb:295-315, SO_Frm.7.vb:144-162).
CREATE TABLE SO_Details (
    Trans_ID VARCHAR(250) COLLATE NOCASE,
    Fiscal_Year VARCHAR(255) COLLATE NOCASE,
    Item VARCHAR(255) COLLATE NOCASE,
    Item_Desc VARCHAR(255) COLLATE NOCASE,
    Qty SMALLINT,
    Unit_Price CURRENCY,
    Item_Total CURRENCY,
    Line_Index INT
);

-- Sales invoice lines (ELLEVIODataSet.15.Designer.vb:390-413, SI_Frm.8.vb:149-167).
CREATE TABLE SI_Details (
    Trans_ID VARCHAR(250) COLLATE NOCASE,
    Fiscal_Year VARCHAR(255) COLLATE NOCASE,
    Item VARCHAR(255) COLLATE NOCASE,
    Item_Desc VARCHAR(255) COLLATE NOCASE,
    Qty SMALLINT,
    Unit_Price CURRENCY,
    Item_Total CURRENCY,
    Line_Index INT
);

-- Credit memo lines (CM_Frm.6.vb:328-348); layout mirrors SI_Details.
CREATE TABLE CM_Details (
    Trans_ID VARCHAR(250) COLLATE NOCASE,
    Fiscal_Year VARCHAR(255) COLLATE NOCASE,
    Item VARCHAR(255) COLLATE NOCASE,
    Item_Desc VARCHAR(255) COLLATE NOCASE,
    Qty SMALLINT,
    Unit_Price CURRENCY,
    Item_Total CURRENCY,
    Line_Index INT
);

-- Receipt-to-invoice applications (RC_Frm.6.vb:137-148).
CREATE TABLE RC_Details (
    Trans_ID VARCHAR(250) COLLATE NOCASE,
    Trans_Date DATETIME,
    Fiscal_Year VARCHAR(255) COLLATE NOCASE,
    Inv_Trans_ID VARCHAR(255) COLLATE NOCASE,
    Balance CURRENCY,
    AmtReceived CURRENCY,
    Line_Index INT
);

-- Helpful indexes (not required by the code).
CREATE INDEX IX_GL_Trans ON GL (Trans_ID, Fiscal_Year);
CREATE INDEX IX_GL_AccFY ON GL (Acc_ID, Fiscal_Year, TransMonth);
CREATE INDEX IX_SI_Customer ON SI (CustomerAcc_ID);
CREATE INDEX IX_SI_SO ON SI (SO_ID);
CREATE INDEX IX_RCD_Trans ON RC_Details (Trans_ID);
CREATE INDEX IX_RCD_Inv ON RC_Details (Inv_Trans_ID);
CREATE INDEX IX_SID_Trans ON SI_Details (Trans_ID);
CREATE INDEX IX_SOD_Trans ON SO_Details (Trans_ID);
CREATE INDEX IX_CMD_Trans ON CM_Details (Trans_ID);
CREATE INDEX IX_COA_Parent ON COA (Parent);
CREATE INDEX IX_Settings_User ON Settings (UserName, Name);

-- =====================================================================================
-- SEED DATA - REQUIRED (a fresh install copies this template database)
-- =====================================================================================
-- One InitialSettings row: GetInitialSettings reads it, Main_Frm.3.vb:58 SetTrialFTD updates it,
-- DBVersionUpgrade stamps it. ELLEVIO_DBVersion must equal InitialSettings.DB_Version ("10020",
-- InitialSettings.vb:12) so no upgrade step (Jet-only DDL, CopyTable) runs. All *Set flags
-- False: the setup wizard (Control_Frm) has not run; FYSet=0 makes forms offer '...Setup...'.
INSERT INTO InitialSettings (CompanyName, CompanySet, COASet, OBSet, AccountsSet, FYSet, TaxRate, ELLEVIO_DBVersion, Country_Curr, FTD, FUD) VALUES (NULL, 0, 0, 0, 0, 0, 0, '10020', NULL, NULL, NULL);

-- TimePeriod: 12 rows for a January-start fiscal year (Index = MthNo). Mth must be the
-- 3-letter names used by InitialSettings.CurrentMth (InitialSettings.vb:50-75); Quarter
-- 'Q1'..'Q4' and H1_H2 'H1'/'H2' feed FYQ1..4 / FYH1..2. All 12 MthNo values are needed
-- because CurrentQuarter = FYQ(Today.Month). Control_Frm must rewrite these when the FY
-- starts in another month (Index 1 = first fiscal month).
INSERT INTO TimePeriod ("Index", H1_H2, Quarter, Mth, MthNo) VALUES (1, 'H1', 'Q1', 'Jan', 1);
INSERT INTO TimePeriod ("Index", H1_H2, Quarter, Mth, MthNo) VALUES (2, 'H1', 'Q1', 'Feb', 2);
INSERT INTO TimePeriod ("Index", H1_H2, Quarter, Mth, MthNo) VALUES (3, 'H1', 'Q1', 'Mar', 3);
INSERT INTO TimePeriod ("Index", H1_H2, Quarter, Mth, MthNo) VALUES (4, 'H1', 'Q2', 'Apr', 4);
INSERT INTO TimePeriod ("Index", H1_H2, Quarter, Mth, MthNo) VALUES (5, 'H1', 'Q2', 'May', 5);
INSERT INTO TimePeriod ("Index", H1_H2, Quarter, Mth, MthNo) VALUES (6, 'H1', 'Q2', 'Jun', 6);
INSERT INTO TimePeriod ("Index", H1_H2, Quarter, Mth, MthNo) VALUES (7, 'H2', 'Q3', 'Jul', 7);
INSERT INTO TimePeriod ("Index", H1_H2, Quarter, Mth, MthNo) VALUES (8, 'H2', 'Q3', 'Aug', 8);
INSERT INTO TimePeriod ("Index", H1_H2, Quarter, Mth, MthNo) VALUES (9, 'H2', 'Q3', 'Sep', 9);
INSERT INTO TimePeriod ("Index", H1_H2, Quarter, Mth, MthNo) VALUES (10, 'H2', 'Q4', 'Oct', 10);
INSERT INTO TimePeriod ("Index", H1_H2, Quarter, Mth, MthNo) VALUES (11, 'H2', 'Q4', 'Nov', 11);
INSERT INTO TimePeriod ("Index", H1_H2, Quarter, Mth, MthNo) VALUES (12, 'H2', 'Q4', 'Dec', 12);

-- Curr: Country_Curr -> .NET culture used for Thread.CurrentCulture (InitialSettings.vb:290-300).
-- Only cultures whose default calendar is Gregorian: Format(d,"yyyy/MM/dd") is used to build
-- Jet date literals, so e.g. ar-SA (Um Al Qura) or th-TH (Buddhist) would produce wrong years.
-- All names below were checked to exist in Mono 6.8.
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('United States - USD', 'en-US');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Canada - CAD', 'en-CA');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Canada (French) - CAD', 'fr-CA');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('United Kingdom - GBP', 'en-GB');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Ireland - EUR', 'en-IE');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('France - EUR', 'fr-FR');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Germany - EUR', 'de-DE');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Austria - EUR', 'de-AT');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Italy - EUR', 'it-IT');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Spain - EUR', 'es-ES');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Portugal - EUR', 'pt-PT');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Netherlands - EUR', 'nl-NL');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Belgium - EUR', 'fr-BE');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Finland - EUR', 'fi-FI');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Greece - EUR', 'el-GR');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Switzerland - CHF', 'de-CH');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Sweden - SEK', 'sv-SE');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Norway - NOK', 'nb-NO');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Denmark - DKK', 'da-DK');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Poland - PLN', 'pl-PL');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Turkey - TRY', 'tr-TR');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Russia - RUB', 'ru-RU');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Israel - ILS', 'he-IL');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Lebanon - LBP', 'ar-LB');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('United Arab Emirates - AED', 'ar-AE');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Egypt - EGP', 'ar-EG');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('South Africa - ZAR', 'en-ZA');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('India - INR', 'en-IN');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('China - CNY', 'zh-CN');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Japan - JPY', 'ja-JP');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('South Korea - KRW', 'ko-KR');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Singapore - SGD', 'en-SG');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Australia - AUD', 'en-AU');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('New Zealand - NZD', 'en-NZ');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Brazil - BRL', 'pt-BR');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Mexico - MXN', 'es-MX');
INSERT INTO Curr (Country_Curr, CultureInfo_Code) VALUES ('Argentina - ARS', 'es-AR');

-- Default chart of accounts. ID scheme (from ProfitAccID 3010001 / TaxAccID 2030003 and the
-- prefixes used by reports): level 0 = 1 digit, level 1 = +2 digits, level 2 = +4, level 3 = +4.
-- Top groups are fixed by the code: 1 Assets, 2 Liabilities, 3 Equity (300 capital, 301 retained
-- earnings: FinancialSummary_Frm.vb:196,214), 4 Cost of sales, 5 Revenue (gross margin = 5 - 4),
-- 6 Expenses (a 'Gross Margin' row is inserted before Acc_ID 6), 7 Tax ('Net Income Before Tax'
-- before Acc_ID 7) (FinancialStatements_Frm.4.vb:54-63, ComparativeAnalysis_Frm.3.vb:327-375).
-- Level0 = display order of the top group (Revenue before Cost), Level1..3 = numeric value of
-- the node's own ID segment, 0 below the node's depth -> ORDER BY Level0..Level3, Level = pre-order.
-- Index = global pre-order position (customers are listed 'Order by COA.Index').
-- 1: top group; FinancialSummary sums prefix '1'
-- 101: customer groups must have Parent='101' (CustActivitySummary_Frm.vb:154, ARAging_Frm.vb:456)
-- 1010001: default customer group: listed by ARAging/CustActivitySummary; new customer accounts go under it
-- 102: parent of the Cash-tagged accounts
-- 1020001: CashBalance_Frm.vb:165 lists Tag='Cash'; RC_Frm needs a cash account
-- 1020002: second cash account for receipts/payments
-- 2: top group; FinancialSummary sums prefix '2'
-- 201: parent of the vendor payable account
-- 2010001: credit side of GE 'Vendor Invoice' entries
-- 203: parent of TaxAccID
-- 2030003: GlobalSubs.TaxAccID: SI/CM/GE post sales tax here; DBVersionUpgrade<10008 adjusts it
-- 3: top group; FinancialSummary sums prefix '3'
-- 300: FinancialSummary 'Capital' line sums prefix '300'
-- 3000001: equity account for opening balances
-- 301: FinancialSummary 'Retained Earnings' line sums prefix '301'
-- 3010001: GlobalSubs.ProfitAccID: FromGLtoBalances posts the P&L net here; must exist and Cat must NOT be a P&L category
-- 4: top group; gross margin = prefix 5 - prefix 4
-- 401: level-1 group
-- 4010001: cost account
-- 5: top group; sales = prefix '5'
-- 501: level-1 group shown by SalesAnalysis_Frm
-- 5010001: SI/SO/CM SalesAcc combos list Cat='Revenue' and Type='Account' (SI_Frm.4.vb:121)
-- 6: top group; 'Gross Margin' row inserted before Acc_ID 6
-- 601: level-1 group
-- 6010001: CreditCard_Frm.vb:116 lists Type='Account' and Tag='Expense'
-- 7: top group; 'Net Income Before Tax' row inserted before Acc_ID 7
-- 701: level-1 group
-- 7010001: tax expense account (Cat 'Tax')
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('1', 'Assets', NULL, 0, 0, 1, 0, 0, 0, 1, NULL, NULL, 'Group', NULL, 'Balance Sheet', 'Asset', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('101', 'Accounts Receivable', NULL, 1, 0, 1, 1, 0, 0, 2, '1', 'Assets', 'Group', NULL, 'Balance Sheet', 'Asset', 'Active', NULL, 0, NULL, 'Customer', NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('1010001', 'General Customers', NULL, 2, 0, 1, 1, 1, 0, 3, '101', 'Accounts Receivable', 'Group', NULL, 'Balance Sheet', 'Asset', 'Active', NULL, 0, NULL, 'Customer', NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('102', 'Cash and Banks', NULL, 1, 0, 1, 2, 0, 0, 4, '1', 'Assets', 'Group', NULL, 'Balance Sheet', 'Asset', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('1020001', 'Cash on Hand', NULL, 2, 0, 1, 2, 1, 0, 5, '102', 'Cash and Banks', 'Account', NULL, 'Balance Sheet', 'Asset', 'Active', NULL, 0, NULL, 'Cash', NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('1020002', 'Bank Account', NULL, 2, 0, 1, 2, 2, 0, 6, '102', 'Cash and Banks', 'Account', NULL, 'Balance Sheet', 'Asset', 'Active', NULL, 0, NULL, 'Cash', NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('2', 'Liabilities', NULL, 0, 0, 2, 0, 0, 0, 7, NULL, NULL, 'Group', NULL, 'Balance Sheet', 'Liability', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('201', 'Accounts Payable', NULL, 1, 0, 2, 1, 0, 0, 8, '2', 'Liabilities', 'Group', NULL, 'Balance Sheet', 'Liability', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('2010001', 'Accounts Payable - Vendors', NULL, 2, 0, 2, 1, 1, 0, 9, '201', 'Accounts Payable', 'Account', NULL, 'Balance Sheet', 'Liability', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('203', 'Taxes Payable', NULL, 1, 0, 2, 3, 0, 0, 10, '2', 'Liabilities', 'Group', NULL, 'Balance Sheet', 'Liability', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('2030003', 'Sales Tax Payable', NULL, 2, 0, 2, 3, 3, 0, 11, '203', 'Taxes Payable', 'Account', NULL, 'Balance Sheet', 'Liability', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('3', 'Equity', NULL, 0, 0, 3, 0, 0, 0, 12, NULL, NULL, 'Group', NULL, 'Balance Sheet', 'Equity', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('300', 'Capital', NULL, 1, 0, 3, 0, 0, 0, 13, '3', 'Equity', 'Group', NULL, 'Balance Sheet', 'Equity', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('3000001', 'Owner''s Capital', NULL, 2, 0, 3, 0, 1, 0, 14, '300', 'Capital', 'Account', NULL, 'Balance Sheet', 'Equity', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('301', 'Retained Earnings', NULL, 1, 0, 3, 1, 0, 0, 15, '3', 'Equity', 'Group', NULL, 'Balance Sheet', 'Equity', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('3010001', 'Current Year Profit / Retained Earnings', NULL, 2, 0, 3, 1, 1, 0, 16, '301', 'Retained Earnings', 'Account', NULL, 'Balance Sheet', 'Equity', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('4', 'Cost of Sales', NULL, 0, 1, 5, 0, 0, 0, 17, NULL, NULL, 'Group', NULL, 'Profit & Loss', 'Cost', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('401', 'Cost of Goods Sold', NULL, 1, 1, 5, 1, 0, 0, 18, '4', 'Cost of Sales', 'Group', NULL, 'Profit & Loss', 'Cost', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('4010001', 'Cost of Goods Sold', NULL, 2, 1, 5, 1, 1, 0, 19, '401', 'Cost of Goods Sold', 'Account', NULL, 'Profit & Loss', 'Cost', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('5', 'Revenue', NULL, 0, 1, 4, 0, 0, 0, 20, NULL, NULL, 'Group', NULL, 'Profit & Loss', 'Revenue', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('501', 'Sales', NULL, 1, 1, 4, 1, 0, 0, 21, '5', 'Revenue', 'Group', NULL, 'Profit & Loss', 'Revenue', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('5010001', 'Sales', NULL, 2, 1, 4, 1, 1, 0, 22, '501', 'Sales', 'Account', NULL, 'Profit & Loss', 'Revenue', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('6', 'Expenses', NULL, 0, 1, 6, 0, 0, 0, 23, NULL, NULL, 'Group', NULL, 'Profit & Loss', 'Expense', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('601', 'Operating Expenses', NULL, 1, 1, 6, 1, 0, 0, 24, '6', 'Expenses', 'Group', NULL, 'Profit & Loss', 'Expense', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('6010001', 'General Expenses', NULL, 2, 1, 6, 1, 1, 0, 25, '601', 'Operating Expenses', 'Account', NULL, 'Profit & Loss', 'Expense', 'Active', NULL, 0, NULL, 'Expense', NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('7', 'Income Taxes', NULL, 0, 1, 7, 0, 0, 0, 26, NULL, NULL, 'Group', NULL, 'Profit & Loss', 'Tax', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('701', 'Income Tax', NULL, 1, 1, 7, 1, 0, 0, 27, '7', 'Income Taxes', 'Group', NULL, 'Profit & Loss', 'Tax', 'Active', NULL, 0, NULL, NULL, NULL);
INSERT INTO COA (Acc_ID, Account, Acc_Desc, Level, LevelA, Level0, Level1, Level2, Level3, "Index", Parent, ParentName, Type, Profile, Stat_Type, Cat, Status, Date_Opened, OB, OB_Period, Tag, Field1) VALUES ('7010001', 'Income Tax Expense', NULL, 2, 1, 7, 1, 1, 0, 28, '701', 'Income Tax', 'Account', NULL, 'Profit & Loss', 'Tax', 'Active', NULL, 0, NULL, NULL, NULL);

-- Help_Index: DocumentationIndex_Frm builds its tree from Type='Main' rows (one per Category)
-- and Type='Sub' rows (Category + Subcategory), ordered by LineOrder; keyword search uses
-- Keywords LIKE '%x%'; GoTo opens GlobalSubs.URL & URL. Without rows the help window is empty.
-- This table is read from the TEMPLATE database in the install folder (PFFolderPath).
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES (NULL, NULL, 'Getting Started', NULL, 'Main', 1, 'Getting Started', NULL, 1, '/help/getting-started');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('Control_Frm', 'install database configuration network folder connection', 'Installation and Database Configuration', NULL, 'Sub', 1, 'Getting Started', 'Installation and Database Configuration', 1, '/help/database-configuration');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('Control_Frm', 'company name address tax rate currency country', 'Company Information', NULL, 'Sub', 2, 'Getting Started', 'Company Information', 2, '/help/company-information');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('Control_Frm', 'fiscal year period lock carry forward opening balances', 'Fiscal Years', NULL, 'Sub', 3, 'Getting Started', 'Fiscal Years', 3, '/help/fiscal-years');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('Control_Frm', 'chart accounts group account customer cash expense', 'Chart of Accounts', NULL, 'Sub', 4, 'Getting Started', 'Chart of Accounts', 4, '/help/chart-of-accounts');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('Control_Frm', 'opening balances import excel', 'Opening Balances', NULL, 'Sub', 5, 'Getting Started', 'Opening Balances', 5, '/help/opening-balances');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES (NULL, NULL, 'Transactions', NULL, 'Main', 2, 'Transactions', NULL, 2, '/help/transactions');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('JE_Frm', 'journal entry debit credit upload', 'Journal Entry', NULL, 'Sub', 1, 'Transactions', 'Journal Entry', 1, '/help/journal-entry');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('GE_Frm', 'general entry expense vendor invoice payment tax', 'General Entry', NULL, 'Sub', 2, 'Transactions', 'General Entry', 2, '/help/general-entry');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('CreditCard_Frm', 'credit card upload payee expense', 'Credit Card Upload', NULL, 'Sub', 3, 'Transactions', 'Credit Card Upload', 3, '/help/credit-card-upload');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('SO_Frm', 'sales order customer quote', 'Sales Order', NULL, 'Sub', 4, 'Transactions', 'Sales Order', 4, '/help/sales-order');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('SI_Frm', 'sales invoice customer tax print pdf', 'Sales Invoice', NULL, 'Sub', 5, 'Transactions', 'Sales Invoice', 5, '/help/sales-invoice');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('RC_Frm', 'receipt collection payment cheque cash transfer', 'Receipt', NULL, 'Sub', 6, 'Transactions', 'Receipt', 6, '/help/receipt');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('CM_Frm', 'credit memo refund customer', 'Credit Memo', NULL, 'Sub', 7, 'Transactions', 'Credit Memo', 7, '/help/credit-memo');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES (NULL, NULL, 'Reports', NULL, 'Main', 3, 'Reports', NULL, 3, '/help/reports');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('FinancialStatements_Frm', 'balance sheet profit loss income statement', 'Financial Statements', NULL, 'Sub', 1, 'Reports', 'Financial Statements', 1, '/help/financial-statements');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('ComparativeAnalysis_Frm', 'comparative analysis variance period', 'Comparative Analysis', NULL, 'Sub', 2, 'Reports', 'Comparative Analysis', 2, '/help/comparative-analysis');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('FinancialSummary_Frm', 'financial summary dashboard', 'Financial Summary', NULL, 'Sub', 3, 'Reports', 'Financial Summary', 3, '/help/financial-summary');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('CashBalance_Frm', 'cash balance cash flow bank', 'Cash Balance', NULL, 'Sub', 4, 'Reports', 'Cash Balance', 4, '/help/cash-balance');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('SalesAnalysis_Frm', 'sales analysis customer job salesperson chart', 'Sales Analysis', NULL, 'Sub', 5, 'Reports', 'Sales Analysis', 5, '/help/sales-analysis');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('ARAging_Frm', 'aging receivable overdue customer', 'Accounts Receivable Aging', NULL, 'Sub', 6, 'Reports', 'Accounts Receivable Aging', 6, '/help/ar-aging');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('CustActivitySummary_Frm', 'customer activity orders invoices receipts', 'Customer Activity Summary', NULL, 'Sub', 7, 'Reports', 'Customer Activity Summary', 7, '/help/customer-activity');
INSERT INTO Help_Index (FormName, Keywords, Topic, Description, Type, TopicOrder, Category, Subcategory, LineOrder, URL) VALUES ('InvoicingCollection_Frm', 'tracking orders invoices receipts collection', 'Sales and Collection Tracking', NULL, 'Sub', 8, 'Reports', 'Sales and Collection Tracking', 8, '/help/sales-collection-tracking');

-- =====================================================================================
-- SEED DATA - RECOMMENDED (read by the Settings module)
-- =====================================================================================
-- Default report/UI settings as a template user 'Default'. Settings.GetSettings
-- reads rows 'where Settings.UserName = ?' for the Windows user; FinancialStatements_Frm.6.vb
-- only UPDATES existing rows, so per-user rows must be created (e.g. copied from these).
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'ExcludeZeros', 'Boolean', 1, NULL, NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'ShowAsCurr', 'Boolean', 0, NULL, NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'Decimals', 'Integer', NULL, NULL, 2);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'ReportNumAlignment', 'String', NULL, 'Right', NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'ExpandLevel', 'Integer', NULL, NULL, 1);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'AutoRefresh', 'Boolean', 1, NULL, NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'Enable3D', 'Boolean', 0, NULL, NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'ChartType', 'String', NULL, 'Pie', NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'AutoOrderNo', 'Boolean', 1, NULL, NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'SIFolder', 'String', NULL, '', NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'SOFolder', 'String', NULL, '', NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'SaveInSIFolder', 'Boolean', 0, NULL, NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'SaveInSOFolder', 'Boolean', 0, NULL, NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'Statusbar', 'Boolean', 1, NULL, NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'Toolbar', 'Boolean', 1, NULL, NULL);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'Level1Color', 'Integer', NULL, NULL, -10185235);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'Level1FontColor', 'Integer', NULL, NULL, -1);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'Level2Color', 'Integer', NULL, NULL, -5192482);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'Level2FontColor', 'Integer', NULL, NULL, -16777216);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'Level3Color', 'Integer', NULL, NULL, -2302756);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'Level3FontColor', 'Integer', NULL, NULL, -16777216);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'Level4Color', 'Integer', NULL, NULL, -1);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'Level4FontColor', 'Integer', NULL, NULL, -16777216);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'PLCalcColor', 'Integer', NULL, NULL, -2894893);
INSERT INTO Settings (UserName, Name, Type, TBoolean, TString, TInteger) VALUES ('Default', 'PLCalcFontColor', 'Integer', NULL, NULL, -16777216);
