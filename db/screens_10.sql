-- Rows of the loan application, in-principle appraisal, risk assessment and letter of credit
-- screens: the code lists their pages fill (UL_InPrincipal CBOLoanPur, UL_RiskAssessment
-- CBOStatus). Customers and their addresses come from db/screens_06.sql.
DELETE FROM sam_tlistitem WHERE purpose IN ('STCFPOL', 'BnkGurReg');
INSERT INTO sam_tlistitem (purpose, seq, text, value) VALUES
('STCFPOL', 1, 'Housing', 'HOU'), ('STCFPOL', 2, 'Vehicle', 'VEH'), ('STCFPOL', 3, 'Business', 'BUS'), ('STCFPOL', 4, 'Education', 'EDU'),
('BnkGurReg', 1, 'Regular', 'R'), ('BnkGurReg', 2, 'Irregular', 'I');
