-- Rows of the jewel-loan and loan-on-cash-certificate screens (UL_JewelLoan_Add/_View,
-- UL_LoanOnCashCertificate_Add/_View) and of their events in src/OM_Loans/Rules/JewelLoan.vb.
-- Loaded after db/om.sql and db/screens_06.sql (customers, products JL01 and LCC01).

DELETE FROM sam_tlistitem WHERE purpose IN ('JL', 'JLOpt');
INSERT INTO sam_tlistitem (purpose, seq, text, value) VALUES
('JL', 1, 'Chain', 'CHAIN'), ('JL', 2, 'Ring', 'RING'), ('JL', 3, 'Bangle', 'BANGLE'), ('JL', 4, 'Necklace', 'NECKLACE'),
('JL', 5, 'Ear Rings', 'EARRING'),
('JLOpt', 1, 'Individual', 'Indi'), ('JLOpt', 2, 'Consolidated', 'Cons');

-- The market rate of gold per gram, the per cent of the value held back and the appraiser's fee of a
-- jewel-loan product for each weighing option.
CREATE TABLE IF NOT EXISTS lon_tjlprdrate (prdid text NOT NULL, jloptionchg text NOT NULL, jlmrktrate numeric(12,2) NOT NULL,
    ignoreper numeric(5,2) NOT NULL, appraiserfee numeric(12,2) NOT NULL, PRIMARY KEY (prdid, jloptionchg));
DELETE FROM lon_tjlprdrate WHERE prdid = 'JL01';
INSERT INTO lon_tjlprdrate (prdid, jloptionchg, jlmrktrate, ignoreper, appraiserfee) VALUES
('JL01', 'Indi', 5000, 25, 150), ('JL01', 'Cons', 5000, 30, 100);

-- Deposits a loan on a cash certificate may put a lien on, with their rate of interest (% a year).
CREATE TABLE IF NOT EXISTS dep_tdepacctmst (brid text, prdid text, acctid text, applntlname text, depamt text, depdt text,
    matdt text, acctype text);
ALTER TABLE dep_tdepacctmst ADD COLUMN IF NOT EXISTS depinterestrate text;
DELETE FROM dep_tdepacctmst WHERE prdid = 'CC01';
INSERT INTO dep_tdepacctmst (brid, prdid, acctid, applntlname, depamt, depdt, matdt, acctype, depinterestrate) VALUES
('001', 'CC01', 'D1001', 'Ravi Kumar Sharma', '100000', '01/01/2024', '01/01/2027', 'CC', '7.5'),
('001', 'CC01', 'D1002', 'Anita Desai', '50000', '15/06/2024', '15/06/2026', 'CC', '7'),
('002', 'CC01', 'D2001', 'John Mathew', '200000', '01/04/2023', '01/04/2028', 'CC', '8');
