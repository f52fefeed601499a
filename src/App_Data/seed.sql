-- The master data and a few patients, requests and bookings to try every way the page opens.
-- Dates are set relative to the day the database is created.
INSERT INTO HOSPITAL_SETTING VALUES ('MH01', 2);
INSERT INTO THEATRE VALUES ('TH1', 'Main Theatre'), ('TH2', 'Day Care Theatre');
INSERT INTO OT_TABLE VALUES ('OT1', 'TH1', 'Table 1'), ('OT2', 'TH1', 'Table 2'), ('OT3', 'TH2', 'Table A');
INSERT INTO ANAESTHESIA VALUES ('GA', 'General'), ('LA', 'Local'), ('SA', 'Spinal');
INSERT INTO DOCTOR VALUES ('D01', 'Asha Menon', 'TH1', 'GA'), ('D02', 'Ravi Nair', 'TH2', 'LA'), ('D03', 'Lena Joseph', NULL, NULL);
INSERT INTO SURGERY VALUES ('S01', 'Appendectomy', 1.5), ('S02', 'Cholecystectomy', 2), ('S03', 'Hernia Repair', 1), ('S04', 'Knee Arthroscopy', 1.5);
INSERT INTO ICD VALUES ('K35.8', 'Acute appendicitis', 'ICD-10'), ('K80.2', 'Gallstones', 'ICD-10'), ('K40.9', 'Inguinal hernia', 'ICD-10'), ('M23.2', 'Meniscus tear', 'ICD-10');
INSERT INTO EQUIPMENT VALUES ('EQ1', 'Laparoscope'), ('EQ2', 'C-Arm'), ('EQ3', 'Diathermy');
INSERT INTO PATIENT VALUES
    ('P0001', 'John Mathew', '12 Hill Road', 'Kochi', NULL, NULL, 45, 3, 12, 'M'),
    ('P0002', 'Mary Thomas', '4 Lake View', 'Kottayam', 'Kerala', NULL, 38, 0, 5, 'F'),
    ('P0003', 'Joseph Kurian', '7 Temple Street', NULL, NULL, NULL, 67, 8, 1, 'M');
INSERT INTO ADMISSION VALUES ('IP001', 'P0001', 'D01', 'B-12', 'Private Room', 'A'), ('IP002', 'P0003', 'D02', 'W-4', 'General Ward', 'A');
INSERT INTO VISIT VALUES ('VU001', 'V001', 'P0002', 'D02', 'OP-1001', datetime('now', 'localtime', '-1 day'));
INSERT INTO SURGERY_REQUEST (SR_SLNO, RQ_UNIQSLNO, PT_NO, RQ_DOCODE, RQ_DATE, RQ_SURDATE, SR_CODE, REMARKS, SRC_RESCHEDULE,
    PRIMARYSURGERY, AN_CODE, PRN_PRIORITYSLNO, PRC_ANTICOAGMEDICATION, PRC_MEDICINES, PRN_STOPMEDICINEDAYS, SRC_STATUS) VALUES
    ('SR001', 'RQ001', 'P0001', 'D01', datetime('now', 'localtime', 'start of day', '-1 day', '+10 hours'), datetime('now', 'localtime', 'start of day', '+1 day', '+9 hours'), 'S01', 'Fasting from midnight', 'N', 'Y', 'GA', 1, 'N', NULL, NULL, 'P'),
    ('SR002', 'RQ002', 'P0002', 'D02', datetime('now', 'localtime', 'start of day', '-1 day', '+11 hours'), datetime('now', 'localtime', 'start of day', '+2 days', '+9 hours'), 'S02', 'Diabetic', 'N', 'Y', 'LA', 1, 'N', NULL, NULL, 'P'),
    ('SR003', 'RQ002', 'P0002', 'D02', datetime('now', 'localtime', 'start of day', '-1 day', '+11 hours'), datetime('now', 'localtime', 'start of day', '+2 days', '+9 hours'), 'S03', NULL, 'Y', 'N', 'LA', 2, 'N', NULL, NULL, 'P'),
    ('SR004', 'RQ003', 'P0003', 'D02', datetime('now', 'localtime', 'start of day', '-2 days', '+9 hours'), datetime('now', 'localtime', 'start of day', '+3 days', '+14 hours'), 'S04', NULL, 'N', 'Y', 'SA', 1, 'Y', 'Warfarin 5 mg', 5, 'P'),
    ('SR005', 'RQ004', 'P0001', 'D01', datetime('now', 'localtime', 'start of day', '-3 days', '+9 hours'), datetime('now', 'localtime', 'start of day', '+4 days', '+10 hours'), 'S03', NULL, 'N', 'Y', 'GA', 1, 'N', NULL, NULL, 'S'),
    ('SR006', 'RQ005', 'P0003', 'D02', datetime('now', 'localtime', 'start of day', '-1 day', '+12 hours'), datetime('now', 'localtime', 'start of day', '+10 days', '+8 hours'), 'S02', 'Second opinion taken', 'N', 'Y', 'GA', 1, 'N', NULL, NULL, 'P'),
    ('SR007', 'RQ005', 'P0003', 'D02', datetime('now', 'localtime', 'start of day', '-1 day', '+12 hours'), datetime('now', 'localtime', 'start of day', '+10 days', '+8 hours'), 'S03', NULL, 'N', 'N', 'GA', 2, 'N', NULL, NULL, 'P');
INSERT INTO SURGERY_REQUEST_DIAGNOSIS VALUES ('SR001', 'K35.8', 1, 1), ('SR002', 'K80.2', 1, 2), ('SR003', 'K40.9', 2, 1), ('SR004', 'M23.2', 1, 1),
    ('SR006', 'K80.2', 1, 2), ('SR007', 'K40.9', 2, 1);
INSERT INTO SURGERY_REQUEST_EQUIPMENT VALUES ('SR001', 'EQ1'), ('SR002', 'EQ1'), ('SR002', 'EQ3');
INSERT INTO THEATRE_BOOKING (ID, TB_SLNO, TB_SLNOUNIQ, MH_CODE, PT_NO, PAT_TYPE, IP_NO, VISIT_KEY, VISIT_KEY_UNIQ, SR_SLNO, SR_CODE,
    DO_CODE, TH_CODE, OT_CODE, AN_CODE, IC_CODE, TBD_STARTDATE, TBD_ENDDATE, DURATION, PRIORITY, REMARKS, EMERGENCY, RESCHEDULE,
    PACDONE, PRIMARYSURGERY, MAJOR_COMPLICTN, OTHER_DIAGNOSIS, TBC_STATUS) VALUES
    (1, '1', 'MH01-1', 'MH01', 'P0001', 'I', 'IP001', NULL, NULL, 'SR005', 'S03', 'D01', 'TH1', 'OT2', 'GA', 'K40.9',
     datetime('now', 'localtime', 'start of day', '+4 days', '+10 hours'), datetime('now', 'localtime', 'start of day', '+4 days', '+11 hours'),
     '1', '1', 'Booked from request RQ004', 'N', 'N', 'Y', 'Y', NULL, NULL, 'BKD'),
    (2, '2', 'MH01-2', 'MH01', 'P0002', 'O', NULL, 'OP-1001', 'VU001', NULL, 'S03', 'D02', 'TH2', 'OT3', 'LA', 'K40.9',
     datetime('now', 'localtime', 'start of day', '-10 days', '+9 hours'), datetime('now', 'localtime', 'start of day', '-10 days', '+10 hours'),
     '1', '1', 'Done', 'N', 'N', 'Y', 'Y', NULL, NULL, 'SRC');
INSERT INTO THEATRE_BOOKING_DIAGNOSIS VALUES ('1', 'K40.9', 'ICD-10', 1, 2, 'S03', 'U001'), ('2', 'K40.9', 'ICD-10', 1, 2, 'S03', 'U001');
INSERT INTO THEATRE_BOOKING_EQUIPMENT VALUES ('1', 'MH01', 'EQ', 'EQ3', 0, 'U001');
