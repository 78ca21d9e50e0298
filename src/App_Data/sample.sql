-- Sample data: ranks 1 to 5, one form, an in-patient and an out-patient with open feedback records, one closed record.
INSERT INTO PF_RANK VALUES (1, 'EXCELLENT', 'Y', 5), (2, 'VERY GOOD', 'Y', 4), (3, 'GOOD', 'Y', 3), (4, 'FAIR', 'Y', 2), (5, 'POOR', 'Y', 1);
INSERT INTO FB_GROUP VALUES (1, 'Nursing'), (2, 'Facilities');
INSERT INTO FB_SUBGROUP VALUES (1, 1, 'Care'), (2, 2, 'Room');
INSERT INTO PF_OPTION VALUES (1, 1, 1, 'Were the nurses courteous?', 'B'), (2, 1, 1, 'Were your calls answered promptly?', 'B'),
  (3, 2, 2, 'Was your room clean?', 'I'), (4, 2, 2, 'Was the waiting area comfortable?', 'O');
INSERT INTO FB_FORM VALUES (1, 'Patient Satisfaction');
INSERT INTO FB_FORMDETL VALUES (1, 1, 'Y'), (1, 2, 'Y'), (1, 3, 'Y'), (1, 4, 'Y');
INSERT INTO PATIENT VALUES ('P0001', 'John Mathew', 'M', '1980-03-01'), ('P0002', 'Mary Thomas', 'F', '1992-07-20');
INSERT INTO DOCTOR VALUES (1, 'Anil Kumar');
INSERT INTO BED VALUES (1, 'B-101', 'Private Room');
INSERT INTO IPADMISS VALUES ('IP0001', 'P0001', '2026-12-10', NULL, 1, 1);
INSERT INTO CONSROOM VALUES (1, 'OPD Room 3');
INSERT INTO VISITDETL VALUES (1, 'P0002', '2026-12-16', 1, 1, 'Joseph Thomas');
INSERT INTO PF_FEEDBACK (PFB_SLNO, FB_SLNO, PT_NO, IP_NO, PFB_CLOSED) VALUES (1, 1, 'P0001', 'IP0001', 'N'), (2, 1, 'P0002', NULL, 'N'), (3, 1, 'P0002', NULL, 'Y');
