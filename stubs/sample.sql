-- Sample data, not the hospital's: one hospital whose mail server, FTP server and file address are the
-- stand-ins that start.sh runs on 127.0.0.1, one user, an insurer and a TPA, a patient in hospital and
-- a new pre-approval request with its claim form.
INSERT INTO hospital (HOC_CODE, HOC_NAME, HOC_ADDRESS1, HOC_ADDRESS2, HOC_ADDRESS3, HOC_ADDRESS4, HOC_MAILSERVERIP, HOC_SMTPPORT,
    HOC_FLASHMAIL, HOC_MAILIDPWD, HOC_SSLENABLE, HOC_FTPIMAGEPATH, HOC_FTPUSERNAME, HOC_FTPPASSWORD, HOC_WEB_IMAGEPATH, HOC_DECIMALPLACES)
VALUES ('H01', 'City General Hospital', '12 Park Road', 'Lake View', ' Kochi', 'Kerala 682001', '127.0.0.1', 2525,
    'insurance@hospital.example', '', '0', 'ftp://127.0.0.1:2121', 'hospitalftp', 'ftp-secret', 'http://127.0.0.1:8080/files', 2);

INSERT INTO users (USC_CODE, USC_NAME) VALUES ('U01', 'Anita Thomas');

INSERT INTO insurer (INM_CODE, INM_TYPE, INM_NAME, INM_ADD1, INM_ADD2, INM_PHNO, INM_EMAILID, INM_EMAILREQ) VALUES
    ('I01', 'I', 'Sunrise Health Insurance', '5 Marine Drive', 'Mumbai', '022 4000 1000', 'claims@sunrise.example', 'Y'),
    ('T01', 'T', 'CareLink TPA Services', '88 MG Road', 'Bengaluru', '080 2200 3300', 'preauth@carelink.example', 'Y');

INSERT INTO patient (PAT_NO, PAT_SALDESC, PAT_NAME) VALUES ('P1001', 'Mr', 'John Mathew');
INSERT INTO doctor (DOC_CODE, DOC_NAME) VALUES ('D01', 'Dr. Priya Nair');
INSERT INTO inpatient (IPD_IPNO, IPD_PTNO, IPD_ADMITDATE) VALUES ('IP2001', 'P1001', '2026-12-10');

INSERT INTO insurance_prerequest (INS_PTNO, INS_TYPE, INS_INSCODE, INS_TPACODE, INS_POLICYNAME, INS_POLICYTYPE, INS_POLICYNO, INS_DOCODE,
    INS_REASON, INS_REQDATE, INS_REQAMT, INS_NOOFDAYS, INS_BEDNO, INS_CLAIMFILE)
VALUES ('P1001', 'IP', 'I01', 'T01', 'Family Health Optima', 'G', 'POL-778812', 'D01',
    'Laparoscopic appendectomy', '2026-12-11', 85000.00, 4, 'W2-14', 'ClaimForm.pdf');
INSERT INTO insurance_document (IDN_REQNO, IDN_FILEPATH, IDC_STATUS) VALUES (1, 'ClaimForm.pdf', 'N');
