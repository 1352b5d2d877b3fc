-- Sample data: user U1 of hospital H1, signed in as doctor D1, sees patient P1001 admitted as IP1001.
INSERT INTO district VALUES ('DT1', 'Ernakulam');
INSERT INTO doctor VALUES ('D1', 'Meera Nair', 'MBBS, MD', 'GENERAL MEDICINE'), ('D2', 'Arun Menon', 'MBBS, MS', 'GENERAL SURGERY');
INSERT INTO doctor_settings VALUES ('D1', 3);
INSERT INTO patient VALUES ('P1001', 'JOHN MATHEW', 'M', 'O+', '1970-03-15', '9847000001', 'DT1', 'STAR HEALTH',
    '12 MG ROAD', 'KALOOR', NULL, NULL, '682017', NULL, 'TEACHER', NULL, 'VI', 'CN');
INSERT INTO ip_admission VALUES ('IP1001', 'P1001', 'W2-14', 'N', NULL, 1, NULL, 'STAR HEALTH FAMILY');
INSERT INTO allergy (pt_no, kind, genericname, medicineitem, algytype, otherallergy) VALUES
    ('P1001', 'D', 'AMOXICILLIN', 'MOXIKIND 500', NULL, NULL),
    ('P1001', 'X', NULL, NULL, 'FOOD', 'PEANUTS'),
    ('P1001', '', NULL, NULL, NULL, 'Dust');
INSERT INTO ip_reference VALUES ('CV1', 'CV', 'P1001', 'IP1001', 'D2', '2026-12-10', '2026-12-10 10:30');
INSERT INTO clinical_problem (pt_no, cpc_clproblem) VALUES ('P1001', 'Type 2 diabetes with cellulitis of the left foot');
INSERT INTO menu_group VALUES (1, 'Clinical'), (2, 'Orders');
INSERT INTO menu VALUES (1, 1, 'Case Sheet', '../EMR/CaseSheet.aspx', 'WI', 'E'),
    (2, 1, 'Progress Notes', '../EMR/ProgressNotes.aspx?View=1', 'WI', 'E'),
    (3, 2, 'Lab Orders', '../exturl/Lab.aspx?pt=@pt_no&ip=@IpNo&user=@usercode', 'WI', 'E');
INSERT INTO user_menu VALUES ('H1', 'U1', 1), ('H1', 'U1', 2), ('H1', 'U1', 3);
INSERT INTO ds_open_user (pt_no, ipno, cvslno, usercode) VALUES ('P1001', 'IP1001', 'CV1', 'U2');
