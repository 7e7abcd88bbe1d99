-- The code lists of the recovery and post-dated cheque screens (UL_LnSarfaesi_Add,
-- UL_LnSuitfiles_Add, UL_PDCScreen_NEW_EMP): the suit types of the possession list, the cheque
-- submission and the instrument types.
DELETE FROM sam_tlistitem WHERE purpose IN ('SUITTYPE', 'Cancel', 'ISTYP');
INSERT INTO sam_tlistitem (purpose, seq, text, value) VALUES
('SUITTYPE', 1, 'Civil Suit', 'CIVIL'), ('SUITTYPE', 2, 'Debt Recovery Tribunal', 'DRT'), ('SUITTYPE', 3, 'Lok Adalat', 'LOKADALAT'),
('Cancel', 1, 'Present', 'P'), ('Cancel', 2, 'Cancel', 'C'),
('ISTYP', 1, 'Cheque', 'CHQ'), ('ISTYP', 2, 'Demand Draft', 'DD');
