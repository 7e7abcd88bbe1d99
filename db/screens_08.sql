-- Rows of the pay-out, schedule revision, ERT and EMI calculator screens (UL_AcctPayOutsDetl_*,
-- UL_AcctSchDetl_*, UL_LON_ERT, UL_EMICalculator_MW_Add) and of their rules in
-- src/OM_Loans/Rules/PayOuts.vb and AcctSchDetl.vb. Loaded after db/om.sql.
-- FRZ and IntVar come from db/screens_06.sql.
DELETE FROM sam_tlistitem WHERE purpose IN ('LnReph', 'RevType', 'LnReOptn', 'TenureOptn', 'LONERT');
INSERT INTO sam_tlistitem (purpose, seq, text, value) VALUES
('LnReph', 1, 'Change of Rate of Interest', 'ROI'), ('LnReph', 2, 'Part Prepayment', 'PREPAY'), ('LnReph', 3, 'Restructuring', 'RESTR'),
('RevType', 1, 'Rate of Interest', 'ROI'), ('RevType', 2, 'Instalment', 'EMI'), ('RevType', 3, 'Tenure', 'TENURE'),
('LnReOptn', 1, 'Revise the Instalment', 'E'), ('LnReOptn', 2, 'Revise the Tenure', 'T'),
('TenureOptn', 1, 'Decrease', '-'), ('TenureOptn', 2, 'Increase', '+'),
('LONERT', 1, 'Loan Restriction', 'Loan Restriction'), ('LONERT', 2, 'ROI Change', 'ROI Change'),
('LONERT', 3, 'EMI Change', 'EMI Change'), ('LONERT', 4, 'Tenure Change', 'Tenure Change');
-- Pay-out types: isownbank "Y" pays into an account of this bank, isecs "Y" by ECS to another bank.
CREATE TABLE IF NOT EXISTS sam_tpayouttype (payouttype text PRIMARY KEY, descr text NOT NULL, isownbank text NOT NULL, isecs text NOT NULL);
DELETE FROM sam_tpayouttype WHERE payouttype IN ('TRF', 'ECS', 'CASH');
INSERT INTO sam_tpayouttype (payouttype, descr, isownbank, isecs) VALUES
('TRF', 'Transfer to an account of this bank', 'Y', 'N'), ('ECS', 'ECS to another bank', 'N', 'Y'), ('CASH', 'Cash', 'N', 'N');
-- A sample loan account (as the loan-account screens open it) with its balance, to revise.
DELETE FROM lon_tinstent WHERE brid = '001' AND prdid = 'SL01' AND acctid = '80001';
INSERT INTO lon_tinstent (brid, prdid, acctid, cusid, lnamt, sanctionamt, tenuremonths, tenuredays, openingdt, expirydt, intvariance, intvarrate) VALUES
('001', 'SL01', '80001', 'C001', '500000', '500000', '60', '0', '01/01/2025', '01/01/2030', '+', '0.50');
DELETE FROM lon_tacctbaln WHERE brid = '001' AND prdid = 'SL01' AND acctid = '80001';
INSERT INTO lon_tacctbaln (brid, prdid, acctid, totos, lstdmddt, nxtdmddt) VALUES ('001', 'SL01', '80001', '420000.00', '01/12/2026', '01/01/2027');
