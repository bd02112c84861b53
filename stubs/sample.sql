-- Stand-in for the registration and consultation modules of the larger program: one patient, one doctor and
-- one OP visit, so that the README's address opens a real form. Safe to run again.
INSERT INTO PATIENTS VALUES ('P0001', 'Mr.', 'Ravi Kumar', 'M', '1970-03-14', '12 Lake Road', 'Kadavanthra', 'Kochi', 'Kerala')
    ON CONFLICT DO NOTHING;
INSERT INTO DOCTORS VALUES ('DR001', 'Anita Menon') ON CONFLICT DO NOTHING;
INSERT INTO OP_CONSULTATIONS (DO_CODE, VSC_SLNO, PT_NO, VSD_DATE)
    SELECT 'DR001', 'V0001', 'P0001', '2026-12-15'
    WHERE NOT EXISTS (SELECT 1 FROM OP_CONSULTATIONS WHERE VSC_SLNO = 'V0001' AND PT_NO = 'P0001');
