-- Stand-in schema for the company database ("simply") of the source product, Sage 50 Canadian
-- Edition, whose real schema is not known here. The tables are this stand-in's own; the queries the
-- Sage50CA plug-in runs against them are in 004's Queries/S50_Scanner_sql.resx. Loaded by
-- stubs/db/start-db.sh into each company's database server, followed by the company's data file.
-- Booleans are TINYINT(1); account numbers are INT (the display number, e.g. 1060).

CREATE TABLE tCompany (
  lId INT PRIMARY KEY, sCompName VARCHAR(60), sStreet1 VARCHAR(60), sStreet2 VARCHAR(60),
  sCity VARCHAR(40), nProvNum INT, sCountry VARCHAR(40), sPostZip VARCHAR(12), sPhone1 VARCHAR(20),
  sPhone2 VARCHAR(20), sFax VARCHAR(20), sSBusNum VARCHAR(20), nCompType INT,
  dtSDate DATE, dtFDate DATE, dtSDateLY DATE, dtFDateLY DATE, sCurrCode VARCHAR(3),
  dtCDate DATE, dtUDate DATE, dtLtstTran DATE,
  bReadyGEN TINYINT(1), bReadyVEN TINYINT(1), bReadyCEN TINYINT(1), bReadyMEN TINYINT(1), bReadyINV TINYINT(1));

-- Company options: account number length, multi-currency, cash basis, negative inventory, short date format.
CREATE TABLE tCompOth (
  nActNumLen INT, bUseMCurr TINYINT(1), bCash TINYINT(1), bNegInv TINYINT(1), nShortFmt INT, nShortSep INT);

CREATE TABLE tFileVer (nVers INT, nDataType INT, nDBType INT, sRelNum VARCHAR(20), bAcctCopy TINYINT(1));

-- Historical fiscal years (set 1 is the year before last year).
CREATE TABLE tHistSet (nHistSet INT PRIMARY KEY, dtSDate DATE, dtFDate DATE, sYearDesc VARCHAR(40));

-- Company users; bFullAcc marks users with full access rights. Each also has a database login.
CREATE TABLE tUser (sUserName VARCHAR(40) PRIMARY KEY, bFullAcc TINYINT(1));

-- Account number ranges of the account groups: 1 asset, 2 liability, 3 equity, 4 revenue, 5 expense.
CREATE TABLE tAcctRng (nAcctClass INT, lStartAcct INT, lEndAcct INT);

-- Ledger accounts. dOpBal is the balance at the start of the fiscal year, in the account's own sign
-- (debit for assets and expenses, credit for the others); nAcctClass is the class within the group.
CREATE TABLE tAccount (
  lId INT PRIMARY KEY, lIntrnalId INT, sName VARCHAR(60), sNameAlt VARCHAR(60), bInactive TINYINT(1),
  cFunc CHAR(1), bUsed TINYINT(1), bCredit TINYINT(1), bInvent TINYINT(1), bAllocate TINYINT(1),
  bDoBRec TINYINT(1), nAcctClass INT, nAcctType INT, sAcctNotes VARCHAR(255), sCurrCode VARCHAR(3),
  sBrnchName VARCHAR(40), sTranNum VARCHAR(20), sAcctNum VARCHAR(30), sBankName VARCHAR(60),
  sGifiCode VARCHAR(10), dOpBal DECIMAL(19,2), dOpBalFor DECIMAL(19,2));

-- Linked (default) accounts, one row.
CREATE TABLE tLinkAcc (
  lAcNcashV INT, lAcNcashC INT, lAcNaccRec INT, lAcNaccPay INT, tAcNPrePay INT, tAcNPrePyP INT,
  lAcNFrRev INT, lAcNFrExp INT, lAcNBnkChg INT, lAcNBnkInt INT, lAcNActCon INT, lAcNpurDis INT,
  lAcNdefRev INT, lAcNsalDis INT, lAcNinvAdj INT, lAcNretErn INT, lAcNTkDuty INT, lAcNOPyRec INT,
  lAcNOPyFee INT, lAcGLwInv INT, lAcNPurGL INT);

CREATE TABLE tDept (lId INT PRIMARY KEY, sCode VARCHAR(10), sDesc VARCHAR(60), sDescF VARCHAR(60));

CREATE TABLE tPrcList (lId INT PRIMARY KEY, bActive TINYINT(1), bEditable TINYINT(1), sDesc VARCHAR(40), sDescF VARCHAR(40));

-- Tax authorities (GST, PST, ...) per revision, tax codes per revision and the authorities' rates in each code.
CREATE TABLE tTaxAuth (
  lId INT, lFirstRev INT, lLastRev INT, sName VARCHAR(40), sNameF VARCHAR(40), sTaxId VARCHAR(20),
  bTaxable TINYINT(1), bPTxExmpt TINYINT(1), bPTxTrack TINYINT(1), lAcSalTax INT, lAcPurTax INT);
CREATE TABLE tTaxCode (lId INT, sCode VARCHAR(10), sDesc VARCHAR(60), lFirstRev INT, lLastRev INT);
CREATE TABLE tTaxCodeD (
  lTaxId INT, lTaxAuth INT, lFirstRev INT, lLastRev INT, dPct DECIMAL(9,4), bInPrice TINYINT(1),
  bRefundbl TINYINT(1), nStatus INT);

CREATE TABLE tCustomr (
  lId INT PRIMARY KEY, sName VARCHAR(60), sCntcName VARCHAR(60), sStreet1 VARCHAR(60), sStreet2 VARCHAR(60),
  sCity VARCHAR(40), sProvState VARCHAR(40), sCountry VARCHAR(40), lTaxCode INT, sPostalZip VARCHAR(12),
  sPhone1 VARCHAR(20), sPhone2 VARCHAR(20), sFax VARCHAR(20), sWebSite VARCHAR(80), sEmail VARCHAR(80),
  dtSince DATE, bInactive TINYINT(1), lAcDefRev INT, dAmtYtd DECIMAL(19,2), sCurrCode VARCHAR(3),
  fDiscPay DECIMAL(9,4), nDiscDay INT, nNetDay INT, lDeptId INT, sUsrDfnd1 VARCHAR(40), sUsrDfnd2 VARCHAR(40),
  sUsrDfnd3 VARCHAR(40), sUsrDfnd4 VARCHAR(40), sUsrDfnd5 VARCHAR(40), sMemo VARCHAR(255), dtLastSal DATE,
  bIntCust TINYINT(1), dCrLimit DECIMAL(19,2), lPrcListId INT);

CREATE TABLE tVendor (
  lId INT PRIMARY KEY, sName VARCHAR(60), sCntcName VARCHAR(60), sStreet1 VARCHAR(60), sStreet2 VARCHAR(60),
  sCity VARCHAR(40), sProvState VARCHAR(40), sCountry VARCHAR(40), lTaxCode INT, sPostalZip VARCHAR(12),
  sPhone1 VARCHAR(20), sPhone2 VARCHAR(20), sFax VARCHAR(20), sWebSite VARCHAR(80), sEmail VARCHAR(80),
  dtSince DATE, bInactive TINYINT(1), lAcDefExp INT, dAmtYtd DECIMAL(19,2), sCurrCode VARCHAR(3),
  fDiscPay DECIMAL(9,4), nDiscDay INT, nNetDay INT, lDeptId INT, sUsrDfnd1 VARCHAR(40), sUsrDfnd2 VARCHAR(40),
  sUsrDfnd3 VARCHAR(40), sUsrDfnd4 VARCHAR(40), sUsrDfnd5 VARCHAR(40), sMemo VARCHAR(255), dtLastPur DATE,
  sTaxId VARCHAR(20), dCCYrAdjPy DOUBLE, dCCYrClrPy DOUBLE, dLCYrAdjPy DOUBLE, dLCYrClrPy DOUBLE);

CREATE TABLE tInvCat (lId INT PRIMARY KEY, sCatName VARCHAR(40), sCatNameF VARCHAR(40));

CREATE TABLE tInvent (
  lId INT PRIMARY KEY, sName VARCHAR(60), sNameF VARCHAR(60), sPartCode VARCHAR(30), bInactive TINYINT(1),
  bService TINYINT(1), dInStock DECIMAL(19,4), dCostStk DECIMAL(19,2), lAcNAsset INT, lAcNRev INT,
  lAcNExp INT, dBldQty DECIMAL(19,4), dOrderPt DECIMAL(19,4), bIntServ TINYINT(1), lCatId INT,
  sStockUnit VARCHAR(15), sStockUntF VARCHAR(15), lVenId INT, sVenPartCode VARCHAR(30),
  sUsrDfnd1 VARCHAR(40), sUsrDfnd2 VARCHAR(40), sUsrDfnd3 VARCHAR(40), sUsrDfnd4 VARCHAR(40),
  sUsrDfnd5 VARCHAR(40), sLongDesc VARCHAR(255), sLongDescF VARCHAR(255));

-- Selling prices per item, currency and price list.
CREATE TABLE tInvPrc (lInventId INT, sCurrCode VARCHAR(3), lPrcListId INT, bSpecified TINYINT(1), dPrice DECIMAL(19,4));

-- Stock and cost per item and location, with the date and time of the last purchase.
CREATE TABLE tInvLoc (
  lInventId INT, lInvLocId INT, dInStock DOUBLE, dCostStk DOUBLE, dOrderPt DOUBLE, dLastCost DOUBLE,
  dQtyOnOrd DOUBLE, dtASDate DATE, tmASTime DATETIME);

CREATE TABLE tEmp (
  lId INT PRIMARY KEY, sName VARCHAR(60), sEmail VARCHAR(80), dtHire DATE, nEmpType INT, sPosition VARCHAR(40),
  nProvNum INT, dtBirth DATE, sGendr VARCHAR(1), sPhone1 VARCHAR(20), sPhone2 VARCHAR(20), sStreet1 VARCHAR(60),
  sStreet2 VARCHAR(60), sCity VARCHAR(40), sProvState VARCHAR(40), sPostalZip VARCHAR(12), sCountry VARCHAR(40),
  bInactive TINYINT(1), dtTerm DATE, dYTDAmt DECIMAL(19,2));

-- Journal entries and their lines (dAmount is a debit when positive). nHistSet 0 holds the current and
-- the last fiscal year, told apart by date; 1, 2, ... the historical years. nModule: 0 general journal,
-- 1 sales, 2 purchases, 3 receipts, 4 payments; nType 1 marks a transfer between bank accounts.
CREATE TABLE tJourEnt (
  lId INT PRIMARY KEY, nHistSet INT, dtJourDate DATE, sSource VARCHAR(40), sComment VARCHAR(80),
  lCurrncyId INT, dExchRate DECIMAL(19,6), lRecId INT, nModule INT, nPymtClass INT, nType INT);
CREATE TABLE tJEntAct (
  lJEntId INT, nLineNum INT, lAcctId INT, lAcctDptId INT, dAmount DECIMAL(19,2), dAmountFor DECIMAL(19,2),
  szComment VARCHAR(80));

-- Documents: nDocType 1 sales invoice, 2 sales credit note, 3 sales debit note, 4 sales delivery order,
-- 11 purchase invoice, 12 purchase credit note, 13 purchase debit note, 14 goods received note,
-- 20 other payment. lVenCusId is a customer for 1-4 and a vendor for 11-20. lPPId is the
-- customer/vendor transaction detail that applied a prepayment (dPrePAmt) to the document.
CREATE TABLE tInvHdr (
  lId INT PRIMARY KEY, nDocType INT, lVenCusId INT, dtJournal DATE, sSource1 VARCHAR(40), sSource2 VARCHAR(40),
  sSource3 VARCHAR(40), lChqId INT, lJourId INT, dInvAmt DECIMAL(19,2), bCashTrans TINYINT(1), lPPId INT,
  dPrePAmt DECIMAL(19,2), fDiscPer DECIMAL(9,4), dDiscAmt DECIMAL(19,2), lAcctId INT, sCurrCode VARCHAR(3),
  nNetDay INT, sComment VARCHAR(255), bUseMailAd TINYINT(1), bPdByCash TINYINT(1), bPdbyCC TINYINT(1),
  bPaidByWeb TINYINT(1), bPdByDP TINYINT(1), bDiscBfTax TINYINT(1), lUGSAcctId INT,
  sShipTo1 VARCHAR(60), sShipTo2 VARCHAR(60), sShipTo3 VARCHAR(60), sShipTo4 VARCHAR(60), sShipTo5 VARCHAR(60),
  sShipTo6 VARCHAR(60));
CREATE TABLE tInvLine (
  lITRecId INT, nLineNum INT, sItem VARCHAR(30), sDesc VARCHAR(255), lInventId INT, bDelInv TINYINT(1),
  lAcctId INT, dQty DECIMAL(19,4), dSellRel DECIMAL(19,4), dBuyRel DECIMAL(19,4), dPrice DECIMAL(19,4),
  dBasePrice DECIMAL(19,4), dAmtInclTx DECIMAL(19,2), dInvAmt DECIMAL(19,2), dCost DECIMAL(19,2),
  lTaxCode INT, dTaxAmt DECIMAL(19,2), lTaxRev INT, bFreight TINYINT(1), dRev DECIMAL(19,2),
  dDutyAmt DECIMAL(19,2), nTransFrom INT);
-- Tax per document line and authority, and tax totals per document and authority.
CREATE TABLE tInvTaxD (lITRecId INT, nLineNum INT, lTaxAuth INT, dTaxAmt DECIMAL(19,2), bExempt TINYINT(1), lDeptId INT);
CREATE TABLE tInvTaxT (lITRecId INT, lTaxAuth INT, dTaxAmt DECIMAL(19,2), dNonRef DECIMAL(19,2));

-- Receipts from customers (nSide 0) and payments to vendors (nSide 1), the "cheques". nPdType:
-- 0 cash, 1 cheque, 2 credit card, 10000 direct deposit, 10001 online payment.
CREATE TABLE tCheque (
  lId INT PRIMARY KEY, nSide INT, lVenCusId INT, dtDate DATE, nPdType INT, dOnlineFee DECIMAL(19,2),
  dExchRate DECIMAL(19,6), sSource VARCHAR(40), sChqNum VARCHAR(40), lBankAcct INT, sCurrCode VARCHAR(3),
  dAmount DECIMAL(19,2), lJEntId INT);

-- The receivable/payable ledger: transactions (an invoice, credit or debit note, a deposit or prepayment,
-- a remittance) of a customer (nSide 0) or vendor (nSide 1), and their details. nTranType: 0 invoice,
-- 1 payment or receipt, 2 discount, 3 other payment, 4 deposit (prepayment), 6 remittance, 7 clic revenue.
-- Detail amounts are what the customer or vendor owes (positive) or has paid (negative).
CREATE TABLE tVCTran (
  lId INT PRIMARY KEY, nSide INT, lVenCusId INT, nTranType INT, sSource VARCHAR(40), dtDate DATE,
  dPreTaxAmt DECIMAL(19,2), lInvHdrId INT, sCurrCode VARCHAR(3));
CREATE TABLE tVCTranD (
  lId INT PRIMARY KEY, lTranId INT, nTranType INT, dtDate DATE, dAmount DECIMAL(19,2), lChqId INT,
  lJEntId INT, lJECashId INT);

-- Sales (nSide 0) and purchase (nSide 1) order prepayments.
CREATE TABLE tOrdPrePay (
  lId INT PRIMARY KEY, nSide INT, lOrderId INT, sOrderNo VARCHAR(20), lVenCusId INT, dtDate DATE, nPdType INT,
  dExchRate DECIMAL(19,6), sSource VARCHAR(40), sRef VARCHAR(40), dAmount DECIMAL(19,2), lPaidJor INT,
  lAcctNum INT);

CREATE TABLE tProject (
  lPrjId INT PRIMARY KEY, sName VARCHAR(60), sNameF VARCHAR(60), dtStart DATE, dStrRevBal DOUBLE,
  dStrExpBal DOUBLE, dSRevBalLY DOUBLE, dSExpBalLY DOUBLE, dSRevBalNY DOUBLE, dSExpBalNY DOUBLE,
  dRevBudget DOUBLE, dExpBudget DOUBLE, bBudget TINYINT(1), bInactive TINYINT(1), nStatus INT);
-- Journal line amounts allocated to projects, and project budgets per period.
CREATE TABLE tPrjAlloc (lJEntId INT, nLineNum INT, lPrjId INT, dAmount DOUBLE);
CREATE TABLE tPrjBudgt (lPrjId INT, nPeriod INT, dRevBudget DOUBLE, dExpBudget DOUBLE);
