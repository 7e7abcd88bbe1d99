-- Rows of the collateral, security value, insurance and mortgage screens (UL_ColtRltDetls_Add/_View,
-- UL_LON_SecValue, UL_LON_Insurance, UL_LoanMort_Add): their code lists and the security codes
-- that src/OM_Loans/Rules/Collateral.vb looks up. Loaded after db/om.sql.

DELETE FROM sam_tlistitem WHERE purpose IN ('CFS', 'CINP', 'CNO', 'CSLP', 'CSQM', 'INSUR', 'SECOW', 'Borrower',
    'option', 'Cersai', 'Property', 'TypeOfProp', 'CommBuild', 'IndHs', 'VacantSite', 'TypeOfTran',
    'Policynatur', 'Policover', 'Insurtype', 'Prpayfr');
INSERT INTO sam_tlistitem (purpose, seq, text, value) VALUES
('CFS', 1, 'Fixed Deposit', 'FD'), ('CFS', 2, 'Shares', 'SHR'), ('CFS', 3, 'Life Insurance Policy', 'LIP'), ('CFS', 4, 'Government Securities', 'GS'),
('CINP', 1, 'Monthly', 'M'), ('CINP', 2, 'Quarterly', 'Q'), ('CINP', 3, 'Yearly', 'Y'),
('CNO', 1, 'New', 'N'), ('CNO', 2, 'Old', 'O'),
('CSLP', 1, 'Monthly', 'M'), ('CSLP', 2, 'Quarterly', 'Q'), ('CSLP', 3, 'Yearly', 'Y'),
('CSQM', 1, 'Square Feet', 'SQF'), ('CSQM', 2, 'Square Metre', 'SQM'),
('INSUR', 1, 'Active', 'A'), ('INSUR', 2, 'Lapsed', 'L'), ('INSUR', 3, 'Expired', 'E'),
('SECOW', 1, 'Borrower', 'B'), ('SECOW', 2, 'Guarantor', 'G'), ('SECOW', 3, 'Third Party', 'T'),
('Borrower', 1, 'Borrower', 'B'), ('Borrower', 2, 'Co-Borrower', 'C'), ('Borrower', 3, 'Guarantor', 'G'),
('option', 1, 'Yes', 'Y'), ('option', 2, 'No', 'N'),
('Cersai', 1, 'Registered', 'R'), ('Cersai', 2, 'Not Registered', 'N'),
('Property', 1, 'Residential', 'RES'), ('Property', 2, 'Commercial', 'COM'), ('Property', 3, 'Industrial', 'IND'), ('Property', 4, 'Agricultural', 'AGR'),
('TypeOfProp', 1, 'Commercial Building', 'CB'), ('TypeOfProp', 2, 'Independent House', 'IH'), ('TypeOfProp', 3, 'Vacant Site', 'VS'),
('CommBuild', 1, 'Shop', 'SHOP'), ('CommBuild', 2, 'Office', 'OFF'), ('CommBuild', 3, 'Warehouse', 'WH'),
('IndHs', 1, 'Bungalow', 'BUN'), ('IndHs', 2, 'Row House', 'ROW'),
('VacantSite', 1, 'Residential Plot', 'RP'), ('VacantSite', 2, 'Agricultural Land', 'AL'),
('TypeOfTran', 1, 'Purchase', 'PUR'), ('TypeOfTran', 2, 'Construction', 'CON'), ('TypeOfTran', 3, 'Extension', 'EXT'),
('Policynatur', 1, 'Individual', 'IND'), ('Policynatur', 2, 'Group', 'GRP'),
('Policover', 1, 'Life', 'LIFE'), ('Policover', 2, 'Property', 'PROP'), ('Policover', 3, 'Life and Property', 'BOTH'),
('Insurtype', 1, 'Fire', 'FIRE'), ('Insurtype', 2, 'Earthquake', 'EQ'), ('Insurtype', 3, 'Comprehensive', 'COMP'),
('Prpayfr', 1, 'Monthly', 'M'), ('Prpayfr', 2, 'Quarterly', 'Q'), ('Prpayfr', 3, 'Yearly', 'Y'), ('Prpayfr', 4, 'Single', 'S');

-- Security codes: the kind of collateral each stands for (CollType) picks the section of the
-- collateral screen: PROP property, AM vehicle, PS policy or shares, CONSART consumer article,
-- STK stock, FURN furniture and machinery.
CREATE TABLE IF NOT EXISTS lon_tseccode (seccode text PRIMARY KEY, descr text NOT NULL, colltype text NOT NULL);
DELETE FROM lon_tseccode;
INSERT INTO lon_tseccode (seccode, descr, colltype) VALUES
('S01', 'Residential Property', 'PROP'), ('S02', 'Vehicle', 'AM'), ('S03', 'Life Insurance Policy', 'PS'),
('S04', 'Shares', 'PS'), ('S05', 'Consumer Article', 'CONSART'), ('S06', 'Stock in Trade', 'STK'),
('S07', 'Furniture and Machinery', 'FURN');
