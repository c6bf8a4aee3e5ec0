-- Demo site data for the SQL Server stand-in, as the practice system would hold it: two branches,
-- this computer (@ComputerName, its cookie folder @CookieFolder, set by stubs/up), users, a GP,
-- patients with sight tests, referrals (one submitted, with its JSON audit), and the branches'
-- supplier accounts at the supplier stand-in (@SupplierUrl, set by stubs/up).
INSERT INTO Branch (BranchID, InternalName, BranchName, ODSCode, Address1, Address2, Address3, Address4, Postcode, Email, Phone, PatientFoldersPath)
VALUES (1, 'Main Street', 'Main Street Opticians', 'FA123', '1 Main Street', 'Kingsmead', 'Northtown', 'Northshire', 'NT1 1AA', 'main@example.org', '01632 960001', '/tmp/NHSReferrals/Patients'),
       (2, 'High Street', 'High Street Opticians', 'FA456', '9 High Street', '', 'Southtown', 'Southshire', 'ST2 2BB', 'high@example.org', '01632 960002', '/tmp/NHSReferrals/Patients');

-- Branch 1 looks up guardians' addresses with PostCoder (the password encrypted as the program reads it)
UPDATE Branch SET PostcodeUsername = 'nhsdemo', PostcodePassword = '6SmnllFujfk=', PostcodeCalled = 'PostCoder' WHERE BranchID = 1;

INSERT INTO Computer (ComputerName, TempFilePath) VALUES (@ComputerName, @CookieFolder), ('RECEPTION-PC', '');

INSERT INTO UserAccount (UserAccountID, UserTitle, UserForename, UserSurname, GOCNumber)
VALUES (1, 'Mr', 'Adam', 'Optom', '01-12345'), (2, 'Ms', 'Beth', 'Reception', '');

INSERT INTO GP (GPID, GPTitle, GPForename, GPSurname, GPIdentifier, GPAddress1, GPAddress2, GPAddress3, GPAddress4, GPPostcode, GPEmail, GPPhone)
VALUES (1, 'Dr', 'Carol', 'Practice', 'Northtown Surgery', '5 Surgery Lane', '', 'Northtown', 'Northshire', 'NT1 5GP', 'surgery@example.org', '01632 960005');

INSERT INTO Patient (PatientID, PatientIdentifier, BranchID, GPID, NHSNo, Title, Forename, Surname, Gender, Address1, Address2, Address3, Address4, Address5, Postcode, DayPhone, EveningPhone, Mobile, HomeEmail, DOB)
VALUES (1, 1001, 1, 1, '943 476 5919', 'Mrs', 'Jane', 'Doe', 'Female', '12 Acacia Avenue', 'Kingsmead', 'Northtown', 'Northshire', '', 'NT1 2CD', '01632 960100', '', '07700 900100', 'jane@example.org', '1950-03-14'),
       (2, 1002, 2, 1, '943 476 5920', 'Mr', 'Tom', 'Roe', 'Male', '3 Beech Road', '', 'Southtown', 'Southshire', '', 'ST2 3EF', '', '01632 960200', '', '', '1988-07-01');

INSERT INTO Exam (PatientID, ExamDate, OptomUserAccountID, LeftVision, RightVision, RightSph, RightCyl, RightAxis, LeftSph, LeftCyl, LeftAxis,
                  LeftVA, RightVA, LeftAdd, RightAdd, LeftNVA, RightNVA, LeftPinhole, RightPinhole)
VALUES (1, '2025-06-02 10:00:00', 1, '6/18', '6/12', 1.00, -0.50, 90.0, 1.25, NULL, NULL, '6/9', '6/6', 2.00, 2.00, 'N6', 'N5', '', '');

INSERT INTO Exam (PatientID, ExamDate, OptomUserAccountID, LeftVision, RightVision, RightSph, RightCyl, RightAxis, LeftSph, LeftCyl, LeftAxis,
                  RightHorizontalDistPrism, RightVerticalDistPrism, LeftHorizontalDistPrism, LeftVerticalDistPrism,
                  LeftVA, RightVA, LeftAdd, RightAdd, LeftNVA, RightNVA, LeftPinhole, RightPinhole,
                  PressureDateTime, EquipmentDescription, LeftPressure, LeftPressure1, LeftPressure2, LeftPressure3,
                  RightPressure, RightPressure1, RightPressure2, RightPressure3, LeftNotes, RightNotes, ReasonForVisit, ExamOutcome)
VALUES (1, '2026-11-20 09:30:00', 1, '6/24', '6/18', 0.00, -0.75, 180.0, -2.50, -1.00, 45.0,
        -2, 1.5, NULL, NULL,
        '6/12', '6/9', 2.50, 2.50, 'N8', 'N6', '6/9', '6/6',
        '2026-11-20 09:45:00', 'Non-contact tonometer', 24.0, 23.0, 24.0, 25.0, 18.0, 18.0, 17.0, 19.0,
        CONCAT('Disc Appearance: pale, cupped', CHAR(10), 'Lens: clear'), CONCAT('Lens: clear', CHAR(10), 'Disc Appearance: pink, healthy', CHAR(10)),
        'Blurred distance vision', 'Refer for raised pressure');

INSERT INTO NHSVAMeasure (NHSVAMeasureID, VAMeasureName) VALUES (1, 'Snellen'), (2, 'LogMAR');
INSERT INTO NHSFieldsEquipment (NHSFieldsEquipmentID, EquipmentName) VALUES (1, 'Humphrey'), (2, 'Henson');
INSERT INTO NHSComputerDefault (ComputerID, NHSVAMeasureID, NHSFieldsEquipmentID)
SELECT c.ComputerID, 1, 1 FROM Computer c WHERE c.ComputerName = @ComputerName;

INSERT INTO NHSReferral (NHSReferralID, PatientID, UserAccountID, LastUpdatedBy, ReferralDate, DOB, Title, Forename, Surname, Gender, UserTitle, UserForename, UserSurname, State, ServiceGUID, SubmittedToID, DateSubmitted)
VALUES (1, 1, 1, 1, CURDATE() - INTERVAL 2 DAY, '1950-03-14', 'Mrs', 'Jane', 'Doe', 'Female', 'Mr', 'Adam', 'Optom', '', '', 0, NULL),
       (2, 1, 1, 1, CURDATE() - INTERVAL 5 DAY, '1950-03-14', 'Mrs', 'Jane', 'Doe', 'Female', 'Mr', 'Adam', 'Optom', '', '', 0, NULL),
       (3, 1, 1, 1, CURDATE() - INTERVAL 30 DAY, '1950-03-14', 'Mrs', 'Jane', 'Doe', 'Female', 'Mr', 'Adam', 'Optom', 'Accepted', 'CIN-0001', 1, CURDATE() - INTERVAL 29 DAY),
       (4, 2, 1, 1, CURDATE() - INTERVAL 1 DAY, '1988-07-01', 'Mr', 'Tom', 'Roe', 'Male', 'Mr', 'Adam', 'Optom', '', '', 0, NULL);

INSERT INTO NHSReferralClinicalTerm (NHSReferralID, TermText) VALUES (3, 'Raised intraocular pressure');

INSERT INTO NHSJSONAudit (NHSReferralID, NHSSupplierID, Action, ServiceGUID, JSON, DateTimeStamp)
VALUES (3, 1, 'S', 'CIN-0001', '{\n\t"dateOfReferral" : "2026-11-16",\n\t"patient" : {\n\t"NHSNumber" : "943 476 5919"\n\t}\n}', CURDATE() - INTERVAL 29 DAY + INTERVAL 10 HOUR),
       (3, 1, 'C', 'CIN-0001', '{\n\t"referralID" : "CIN-0001"\n\t}\n\t', CURDATE() - INTERVAL 28 DAY + INTERVAL 9 HOUR);

-- Branch 1's accounts with every referral supplier, branch 2's with Cinapsis alone, all at the
-- supplier stand-in (@SupplierUrl); keys encrypted as the program decrypts them
INSERT INTO NHSBranchData (BranchID, NHSSupplierID, APIEndpoint, APIStatusEndpoint, APIPDFEndpoint, APIKey, APIVersion, APIKeyEndpoint, APICreateEndpoint, APIClientID)
VALUES (1, 1, CONCAT(@SupplierUrl, '/cinapsis/referrals'), CONCAT(@SupplierUrl, '/cinapsis/referrals/{referralID}'), CONCAT(@SupplierUrl, '/cinapsis/referrals/{referralID}/pdf'), 'tf5Qv+ngEnJAT3rWYkvxHA==', '', '', '', ''),
       (1, 2, CONCAT(@SupplierUrl, '/opera/referrals'), CONCAT(@SupplierUrl, '/opera/referrals/status'), CONCAT(@SupplierUrl, '/opera/referrals/{referralID}/pdf'), 'wvd2QER0m0KBxziqzg715w==', '', '', '', ''),
       (1, 3, CONCAT(@SupplierUrl, '/evonnect/referrals'), CONCAT(@SupplierUrl, '/evonnect/referrals/{referralID}'), CONCAT(@SupplierUrl, '/evonnect/referrals/{referralID}/pdf'), 'GeICWC6l4Y2KdD45W5l1Fg==', '2',
        CONCAT(@SupplierUrl, '/evonnect/apikey'), CONCAT(@SupplierUrl, '/evonnect/apikey'), 'qHQ8PQBFPm6/Rw8bFkN0Ig=='),
       (1, 4, CONCAT(@SupplierUrl, '/eyev/referrals'), CONCAT(@SupplierUrl, '/eyev/referrals/{referralid}'), CONCAT(@SupplierUrl, '/eyev/referrals/{referralID}/pdf'), 'ScojqUM1o5xzYJPQwLgXhw==', '', '', '', ''),
       (1, 5, CONCAT(@SupplierUrl, '/rego/referrals'), CONCAT(@SupplierUrl, '/rego/referrals/{referralID}'), CONCAT(@SupplierUrl, '/rego/referrals/{referralID}/pdf'), 'WC35gY6s1UY3mBT7fC8Qow==', '', '', '', ''),
       (1, 6, CONCAT(@SupplierUrl, '/optimed/referrals'), CONCAT(@SupplierUrl, '/optimed/referrals/{referralID}'), CONCAT(@SupplierUrl, '/optimed/referrals/{referralID}/pdf'), 'XBNTiJKIccCTRim7+hPXMu+MZgzjVmut', '1', '', '', ''),
       (1, 7, CONCAT(@SupplierUrl, '/optimed-test/referrals'), CONCAT(@SupplierUrl, '/optimed-test/referrals/{referralID}'), CONCAT(@SupplierUrl, '/optimed-test/referrals/{referralID}/pdf'), 'XBNTiJKIccDvG1webTYHpcxrb/IYUbsW', '1', '', '', ''),
       (2, 1, CONCAT(@SupplierUrl, '/cinapsis/referrals'), CONCAT(@SupplierUrl, '/cinapsis/referrals/{referralID}'), CONCAT(@SupplierUrl, '/cinapsis/referrals/{referralID}/pdf'), 'tf5Qv+ngEnJAT3rWYkvxHA==', '', '', '', '');
