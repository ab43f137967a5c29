-- Seed data for the SQL Server stand-in (TdsStandIn): the rows the RFIDLive database would hold
-- before the program runs. GTIN-14s are company prefix 0016337 with correct check digits.
INSERT INTO RFID.tblProducts VALUES ('00016337000019', 'PT-1001', 'Sterile gauze pads 4x4', 0, 40, 1);
INSERT INTO RFID.tblProducts VALUES ('00016337000026', 'PT-1002', 'Adhesive bandages assorted', 1, 60, 1);
INSERT INTO RFID.tblProducts VALUES ('10016337000030', 'PT-1003', 'Exam gloves case', 0, 24, 0);

INSERT INTO RFID.tblShippingStatus VALUES (9, '2024-05-06', 12, '2024-05-06 08:00:00', '00016337000019', 'Line01BELMEDEX', 'PL2405060800', NULL);

INSERT INTO RFID.tblCertOfCompliance VALUES ('PT-1001', 'ISO 13485:2016', 'Example Medical Products Inc.', 'Quality Dept. 555-0100', 'J. Smith', 'Example Test Lab', '2024-03-15');
