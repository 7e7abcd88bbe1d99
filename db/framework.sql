-- The framework's tables and rows (src/Framework/): menus, rights, captions and messages, audit trail,
-- error log, unauthorised records and the company list.
--
-- The address of each screen (Add page; its View page takes the same MID, SCR, MPT and ACR):
--   MID   Get It acronym, screen    address
--   LON01 APO AcctPayOutsDetl        /UL_AcctPayOutsDetl_Add.aspx?MID=LON01&SCR=SCR01&MPT=Loans/AcctPayOutsDetl&ACR=NMVDFCARGHUEPL
--   LON02 ASD AcctSchDetl            /UL_AcctSchDetl_Add.aspx?MID=LON02&SCR=SCR02&MPT=Loans/AcctSchDetl&ACR=NMVDFCARGHUEPL
--   LON03 COL ColtRltDetls           /UL_ColtRltDetls_Add.aspx?MID=LON03&SCR=SCR03&MPT=Loans/ColtRltDetls&ACR=NMVDFCARGHUEPL
--   LON04 EMI EMICalculator_MW       /UL_EMICalculator_MW_Add.aspx?MID=LON04&SCR=SCR04&MPT=Loans/EMICalculator_MW&ACR=NL
--   LON05 INP InPrincipal            /UL_InPrincipal.aspx?MID=LON05&SCR=SCR05&MPT=Loans/InPrincipal&ACR=NMVDFCARGHUEPL
--   LON06 JWL JewelLoan              /UL_JewelLoan_Add.aspx?MID=LON06&SCR=SCR06&MPT=Loans/JewelLoan&ACR=NMVDFCARGHUEPL
--   LON07 ERT LON_ERT                /UL_LON_ERT.aspx?MID=LON07&SCR=SCR07&MPT=Loans/LON_ERT&ACR=NMVDFCARGHUEPL
--   LON08 INS LON_Insurance          /UL_LON_Insurance.aspx?MID=LON08&SCR=SCR08&MPT=Loans/LON_Insurance&ACR=NMVDFCARGHUEPL
--   LON09 STD LON_SecTDS             /UL_LON_SecTDS.aspx?MID=LON09&SCR=SCR09&MPT=Loans/LON_SecTDS&ACR=NMVDFCARGHUEPL
--   LON10 SVL LON_SecValue           /UL_LON_SecValue.aspx?MID=LON10&SCR=SCR10&MPT=Loans/LON_SecValue&ACR=NMVDFCARGHUEPL
--   LON11 LOC LetterOfCredit         /UL_LetterOfCredit_Add.aspx?MID=LON11&SCR=SCR11&MPT=Loans/LetterOfCredit&ACR=NMVDFCARGHUEPL
--   LON12 LAR LnApplnReg             /UL_LnApplnReg_Add.aspx?MID=LON12&SCR=SCR12&MPT=Loans/LnApplnReg&ACR=NMVDFCARGHUEPL
--   LON13 SRF LnSarfaesi             /UL_LnSarfaesi_Add.aspx?MID=LON13&SCR=SCR13&MPT=Loans/LnSarfaesi&ACR=NMVDFCARGHUEPL
--   LON14 SUT LnSuitfiles            /UL_LnSuitfiles_Add.aspx?MID=LON14&SCR=SCR14&MPT=Loans/LnSuitfiles&ACR=NMVDFCARGHUEPL
--   LON15 MRT LoanMort               /UL_LoanMort_Add.aspx?MID=LON15&SCR=SCR15&MPT=Loans/LoanMort&ACR=NMVDFCARGHUEPL
--   LON16 LCC LoanOnCashCertificate  /UL_LoanOnCashCertificate_Add.aspx?MID=LON16&SCR=SCR16&MPT=Loans/LoanOnCashCertificate&ACR=NMVDFCARGHUEPL
--   LON17 PDC PDCScreen_NEW_EMP      /UL_PDCScreen_NEW_EMP.aspx?MID=LON17&SCR=SCR17&MPT=Loans/PDCScreen_NEW_EMP&ACR=NMVDFCARGHUEPL
--   LON18 RSK RiskAssessment         /UL_RiskAssessment.aspx?MID=LON18&SCR=SCR18&MPT=Loans/RiskAssessment&ACR=NMVDFCARGHUEPL
--   LON19 SEC SecuredLoan            /UL_SecuredLoan_Add.aspx?MID=LON19&SCR=SCR19&MPT=Loans/SecuredLoan&ACR=NMVDFCARGHUEPL
-- MPT is the menu path shown on the page, ACR the toolbar actions the user may take (HdnStrTag,
-- evAccessRights). Up (BtnParent) opens a menu's ParentMId, Close (BtnClose) its top menu (the menu
-- itself when it has no parent); a child menu (SAM_tMnuLink) opens with &CHILD=YES.
-- Get It (txtGetIt): ACRONYM, or ACRONYM|Mode|Br|Prd|Acct.

DROP TABLE IF EXISTS SAM_tMnuMst;
CREATE TABLE SAM_tMnuMst (MId varchar(10) PRIMARY KEY, ScrId varchar(10) NOT NULL, MnuName varchar(60) NOT NULL,
    MenuPath varchar(60) NOT NULL, AccessRights varchar(20) NOT NULL, Link varchar(100) NOT NULL, MnuType varchar(2) NOT NULL,
    ParentMId varchar(10), Acronym varchar(10) NOT NULL UNIQUE, ScrType varchar(2) NOT NULL);
INSERT INTO SAM_tMnuMst VALUES
('LON01', 'SCR01', 'Account Pay Outs', 'Loans/AcctPayOutsDetl', 'NMVDFCARGHUEPL', '/UL_AcctPayOutsDetl_Add.aspx', 'S', 'LON19', 'APO', 'E'),
('LON02', 'SCR02', 'Account Schedule', 'Loans/AcctSchDetl', 'NMVDFCARGHUEPL', '/UL_AcctSchDetl_Add.aspx', 'S', 'LON19', 'ASD', 'E'),
('LON03', 'SCR03', 'Collateral Details', 'Loans/ColtRltDetls', 'NMVDFCARGHUEPL', '/UL_ColtRltDetls_Add.aspx', 'S', 'LON19', 'COL', 'E'),
('LON04', 'SCR04', 'EMI Calculator', 'Loans/EMICalculator_MW', 'NL', '/UL_EMICalculator_MW_Add.aspx', 'S', 'LON19', 'EMI', 'E'),
('LON05', 'SCR05', 'In-Principal Sanction', 'Loans/InPrincipal', 'NMVDFCARGHUEPL', '/UL_InPrincipal.aspx', 'S', NULL, 'INP', 'E'),
('LON06', 'SCR06', 'Jewel Loan', 'Loans/JewelLoan', 'NMVDFCARGHUEPL', '/UL_JewelLoan_Add.aspx', 'S', NULL, 'JWL', 'E'),
('LON07', 'SCR07', 'Equitable Registration of Title', 'Loans/LON_ERT', 'NMVDFCARGHUEPL', '/UL_LON_ERT.aspx', 'S', NULL, 'ERT', 'E'),
('LON08', 'SCR08', 'Insurance', 'Loans/LON_Insurance', 'NMVDFCARGHUEPL', '/UL_LON_Insurance.aspx', 'S', NULL, 'INS', 'E'),
('LON09', 'SCR09', 'Secured Loan against Deposits', 'Loans/LON_SecTDS', 'NMVDFCARGHUEPL', '/UL_LON_SecTDS.aspx', 'S', NULL, 'STD', 'E'),
('LON10', 'SCR10', 'Security Valuation', 'Loans/LON_SecValue', 'NMVDFCARGHUEPL', '/UL_LON_SecValue.aspx', 'S', NULL, 'SVL', 'E'),
('LON11', 'SCR11', 'Letter of Credit', 'Loans/LetterOfCredit', 'NMVDFCARGHUEPL', '/UL_LetterOfCredit_Add.aspx', 'S', NULL, 'LOC', 'E'),
('LON12', 'SCR12', 'Loan Application Register', 'Loans/LnApplnReg', 'NMVDFCARGHUEPL', '/UL_LnApplnReg_Add.aspx', 'S', NULL, 'LAR', 'E'),
('LON13', 'SCR13', 'SARFAESI Action', 'Loans/LnSarfaesi', 'NMVDFCARGHUEPL', '/UL_LnSarfaesi_Add.aspx', 'S', NULL, 'SRF', 'E'),
('LON14', 'SCR14', 'Suit Files', 'Loans/LnSuitfiles', 'NMVDFCARGHUEPL', '/UL_LnSuitfiles_Add.aspx', 'S', NULL, 'SUT', 'E'),
('LON15', 'SCR15', 'Mortgage Loan', 'Loans/LoanMort', 'NMVDFCARGHUEPL', '/UL_LoanMort_Add.aspx', 'S', NULL, 'MRT', 'E'),
('LON16', 'SCR16', 'Loan on Cash Certificate', 'Loans/LoanOnCashCertificate', 'NMVDFCARGHUEPL', '/UL_LoanOnCashCertificate_Add.aspx', 'S', NULL, 'LCC', 'E'),
('LON17', 'SCR17', 'Post-dated Cheques', 'Loans/PDCScreen_NEW_EMP', 'NMVDFCARGHUEPL', '/UL_PDCScreen_NEW_EMP.aspx', 'S', NULL, 'PDC', 'E'),
('LON18', 'SCR18', 'Risk Assessment', 'Loans/RiskAssessment', 'NMVDFCARGHUEPL', '/UL_RiskAssessment.aspx', 'S', NULL, 'RSK', 'E'),
('LON19', 'SCR19', 'Secured Loan', 'Loans/SecuredLoan', 'NMVDFCARGHUEPL', '/UL_SecuredLoan_Add.aspx', 'S', NULL, 'SEC', 'E');

-- The menus of a user (UsrId) or of a job role (JobRole).
DROP TABLE IF EXISTS SAM_tMnuRights;
CREATE TABLE SAM_tMnuRights (UsrId varchar(20) NOT NULL DEFAULT '', JobRole varchar(20) NOT NULL DEFAULT '', MId varchar(10) NOT NULL);
INSERT INTO SAM_tMnuRights (JobRole, MId) SELECT 'ADMIN', MId FROM SAM_tMnuMst;

-- The child menus a screen opens.
DROP TABLE IF EXISTS SAM_tMnuLink;
CREATE TABLE SAM_tMnuLink (ParentMId varchar(10) NOT NULL, ChildMId varchar(10) NOT NULL, PRIMARY KEY (ParentMId, ChildMId));
INSERT INTO SAM_tMnuLink SELECT p, c FROM unnest(ARRAY['LON06','LON09','LON14','LON15','LON16','LON19']) p, unnest(ARRAY['LON01','LON02','LON03','LON04']) c;

-- Captions (ResType CAPTION, key <MnuId>_<Field>) and messages (ResType MSG) by language; a caption
-- that has no row keeps the page's English text.
DROP TABLE IF EXISTS SAM_tResource;
CREATE TABLE SAM_tResource (ResKey varchar(60) NOT NULL, LangId varchar(10) NOT NULL, ResType varchar(10) NOT NULL, ResValue varchar(400) NOT NULL,
    PRIMARY KEY (ResKey, LangId, ResType));
INSERT INTO SAM_tResource VALUES
('P038', 'ENG', 'MSG', ' Do You Want to Continue? '),
('P039', 'ENG', 'MSG', 'The record has linked screens. Do you want to fill them in now? ');

DROP TABLE IF EXISTS SAM_tAuditTrail;
CREATE TABLE SAM_tAuditTrail (AudId serial PRIMARY KEY, UnqId varchar(100), AudType varchar(20), UsrId varchar(20), MnuId varchar(10),
    AudDate varchar(20), AudEvent varchar(30), AudTime timestamp NOT NULL DEFAULT now());

DROP TABLE IF EXISTS SAM_tErrLog;
CREATE TABLE SAM_tErrLog (ErrId serial PRIMARY KEY, ErrSource varchar(200), ErrMsg text, ErrDetail text, ErrTime timestamp NOT NULL DEFAULT now());

-- Records awaiting authorisation, by menu and key fields (Br|Prd|Acct); the object managers keep them.
DROP TABLE IF EXISTS TTUnAuthData;
CREATE TABLE TTUnAuthData (UnAuthId serial PRIMARY KEY, MnuId varchar(10) NOT NULL, KeyFields varchar(100) NOT NULL);

-- The companies (sam_sgetcmpid, the company list of the post-dated cheques screen).
DROP TABLE IF EXISTS SAM_tCmpMst CASCADE;
CREATE TABLE SAM_tCmpMst (CmpId varchar(10) PRIMARY KEY, CmpName varchar(60) NOT NULL);
INSERT INTO SAM_tCmpMst VALUES ('001', 'WELNONO');
CREATE OR REPLACE FUNCTION sam_sgetcmpid() RETURNS TABLE (CmpId varchar, CmpName varchar) AS
    'SELECT CmpId, CmpName FROM SAM_tCmpMst ORDER BY CmpId' LANGUAGE sql;
