-- Rows of the secured-loan screens (UL_SecuredLoan_Add/_View, UL_LON_SecTDS) and of the loan-account
-- events in src/OM_Loans/Rules/LoanRules.vb that the other loan screens share: the code lists,
-- the customers with their addresses, and the products with their interest parameters.
-- Loaded after db/om.sql.

DELETE FROM sam_tlistitem WHERE purpose IN ('SANAUTH', 'CurrID', 'SplRt', 'MortBy', 'FRZ', 'AChrg', 'IntVar');
INSERT INTO sam_tlistitem (purpose, seq, text, value) VALUES
('SANAUTH', 1, 'Branch Manager', 'BM'), ('SANAUTH', 2, 'Regional Manager', 'RM'), ('SANAUTH', 3, 'Board of Directors', 'BOD'),
('CurrID', 1, 'Indian Rupee', 'INR'), ('CurrID', 2, 'US Dollar', 'USD'),
('SplRt', 1, 'Staff', 'STAFF'), ('SplRt', 2, 'Senior Citizen', 'SRCIT'),
('MortBy', 1, 'Self', 'SELF'), ('MortBy', 2, 'Guarantor', 'GUAR'), ('MortBy', 3, 'Third Party', 'THIRD'),
('FRZ', 1, 'Yes', 'Y'), ('FRZ', 2, 'No', 'N'),
('AChrg', 1, 'Processing Charges', 'PROC'), ('AChrg', 2, 'Documentation Charges', 'DOC'), ('AChrg', 3, 'Inspection Charges', 'INSP'),
('IntVar', 1, 'Increase', '+'), ('IntVar', 2, 'Decrease', '-');

-- Customers: the customer master of the dataset tables, with the names the screens show.
CREATE TABLE IF NOT EXISTS cus_tcusmst (cusid text);
ALTER TABLE cus_tcusmst ADD COLUMN IF NOT EXISTS cusbrid text, ADD COLUMN IF NOT EXISTS title text,
    ADD COLUMN IF NOT EXISTS initial text, ADD COLUMN IF NOT EXISTS memfname text, ADD COLUMN IF NOT EXISTS memmname text,
    ADD COLUMN IF NOT EXISTS memlname text, ADD COLUMN IF NOT EXISTS memfathusfname text,
    ADD COLUMN IF NOT EXISTS memfathusmname text, ADD COLUMN IF NOT EXISTS memfathuslname text,
    ADD COLUMN IF NOT EXISTS memid text, ADD COLUMN IF NOT EXISTS surtype text, ADD COLUMN IF NOT EXISTS dob text,
    ADD COLUMN IF NOT EXISTS whetherrepatriate text;
DELETE FROM cus_tcusmst WHERE cusid IN ('C001', 'C002', 'C003');
INSERT INTO cus_tcusmst (cusid, cusbrid, title, initial, memfname, memmname, memlname, memfathusfname, memfathusmname,
    memfathuslname, memid, surtype, dob, whetherrepatriate) VALUES
('C001', '001', 'Mr', 'R', 'Ravi', 'Kumar', 'Sharma', 'Mohan', 'Lal', 'Sharma', 'M1001', 'Father', '12/04/1975', 'N'),
('C002', '001', 'Mrs', 'A', 'Anita', '', 'Desai', 'Suresh', '', 'Desai', 'M1002', 'Husband', '03/09/1982', 'N'),
('C003', '002', 'Mr', 'J', 'John', '', 'Mathew', 'Thomas', '', 'Mathew', 'M1003', 'Father', '21/01/1968', 'Y');

-- Addresses (sam_tadddetl of db/om.sql): a customer's has its cusid and no account; an account's own has brid, prdid and acctid.
DELETE FROM sam_tadddetl WHERE cusid IN ('C001', 'C002', 'C003') AND coalesce(acctid, '') = '';
INSERT INTO sam_tadddetl (cusid, brid, prdid, acctid, address) VALUES
('C001', '', '', '', '<NewDataSet><Table><Add1>12 MG Road</Add1><Add2>Camp</Add2><Add3></Add3><City>Pune</City><State>Maharashtra</State><Country>India</Country><PinCode>411001</PinCode></Table></NewDataSet>'),
('C002', '', '', '', '<NewDataSet><Table><Add1>4 Park Street</Add1><Add2></Add2><Add3></Add3><City>Mumbai</City><State>Maharashtra</State><Country>India</Country><PinCode>400001</PinCode></Table></NewDataSet>');

-- Products: the rate of interest (% a year) and the interest parameters of each loan product.
CREATE TABLE IF NOT EXISTS lon_tprdmst (prdid text PRIMARY KEY, prdname text NOT NULL, cyid text, roi numeric(6,2) NOT NULL,
    inttype text, intfreq text, penalrate numeric(6,2), maxtenure integer, maxamt numeric(15,2));
DELETE FROM lon_tprdmst WHERE prdid IN ('SL01', 'SL02', 'TDS01', 'JL01', 'LCC01');
INSERT INTO lon_tprdmst (prdid, prdname, cyid, roi, inttype, intfreq, penalrate, maxtenure, maxamt) VALUES
('SL01', 'Secured Loan - Housing', 'INR', 10.50, 'Reducing', 'Monthly', 2.00, 240, 5000000),
('SL02', 'Secured Loan - Vehicle', 'INR', 11.25, 'Reducing', 'Monthly', 2.00, 84, 1500000),
('TDS01', 'Secured Loan against Deposits', 'INR', 9.00, 'Reducing', 'Monthly', 1.00, 60, 1000000),
('JL01', 'Jewel Loan', 'INR', 12.00, 'Simple', 'Monthly', 2.00, 12, 500000),
('LCC01', 'Loan on Cash Certificate', 'INR', 9.50, 'Simple', 'Quarterly', 1.00, 36, 1000000);
