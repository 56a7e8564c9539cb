-- STAND-IN rows for what the rest of the hospital system holds: the hospital's settings
-- (document store on this machine), users, patients, doctors, a nursing station, surgeries
-- and surgery requests of types S and T.
INSERT INTO HOSPITAL VALUES ('H1', 'Stand-in Hospital', 'http://127.0.0.1:8080/docs', 'docstore', 'docstore-pass', 'ftp://127.0.0.1:2121');
INSERT INTO SMS_SETTINGS VALUES (NULL);
INSERT INTO USERS VALUES ('INS1', 'Asha Insurance', 'asha.ins@hospital.test'), ('NUR1', 'Nila Nurse', 'nila.nurse@hospital.test');
INSERT INTO PATIENT VALUES ('P1001', 'Mr.', 'Ravi Kumar'), ('P1002', 'Mrs', 'Meena Das');
INSERT INTO DOCTOR VALUES ('D01', 'Dr. Arun Menon', 'arun.menon@hospital.test', '9876543210'), ('D02', 'Dr. Sara Paul', 'sara.paul@hospital.test', '9876500000');
INSERT INTO NURSING_STATION VALUES ('NS1', 'Ward 3 East');
INSERT INTO SURGERY VALUES ('SU1', 'Laparoscopic Appendectomy'), ('SU2', 'Knee Arthroscopy');
INSERT INTO SURGERY_REQUEST (SLNO, REQ_TYPE, PT_NO, IP_NO, DO_CODE, SRC_CODE, NSC_CODE, US_CODE, TBD_DATE, BKD_DATE, INS_STATUS)
VALUES (1, 'S', 'P1001', 'IP2001', 'D01', 'SU1', 'NS1', 'NUR1', date('now', '+3 days'), date('now'), 'N'),
       (2, 'T', 'P1002', 'IP2002', 'D02', 'SU2', 'NS1', 'NUR1', date('now', '+5 days'), date('now', '-1 day'), 'N');
INSERT INTO PHY_FILE_CATEGORY VALUES (1, 'SurgeryRequest', 'Y');
