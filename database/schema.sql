-- NHS Referrals: the tables and stored procedures the program calls, in MariaDB's SQL.
-- Procedure parameters carry the names the program sends (without the @); inside a procedure
-- every column is qualified by its table's alias, so that it is never read as a parameter.

CREATE TABLE Branch (
    BranchID INT AUTO_INCREMENT PRIMARY KEY,
    InternalName VARCHAR(50) NOT NULL,
    BranchName VARCHAR(100) NOT NULL DEFAULT '',
    ODSCode VARCHAR(20) NOT NULL DEFAULT '',
    Address1 VARCHAR(100) NOT NULL DEFAULT '',
    Address2 VARCHAR(100) NOT NULL DEFAULT '',
    Address3 VARCHAR(100) NOT NULL DEFAULT '',
    Address4 VARCHAR(100) NOT NULL DEFAULT '',
    Postcode VARCHAR(10) NOT NULL DEFAULT '',
    Email VARCHAR(100) NOT NULL DEFAULT '',
    Phone VARCHAR(30) NOT NULL DEFAULT '',
    PatientFoldersPath VARCHAR(255) NOT NULL DEFAULT '',
    GlobalFolderIDs BOOLEAN NOT NULL DEFAULT FALSE,
    PostcodeUsername VARCHAR(50) NOT NULL DEFAULT 'False',
    PostcodePassword VARCHAR(100) NOT NULL DEFAULT '',
    PostcodeCalled VARCHAR(50) NOT NULL DEFAULT 'N/A',
    UnitedKingdom BOOLEAN NOT NULL DEFAULT TRUE,
    CountryID INT NOT NULL DEFAULT 1
);

CREATE TABLE Computer (
    ComputerID INT AUTO_INCREMENT PRIMARY KEY,
    ComputerName VARCHAR(100) NOT NULL,
    TempFilePath VARCHAR(255) NOT NULL DEFAULT ''
);

CREATE TABLE UserAccount (
    UserAccountID INT AUTO_INCREMENT PRIMARY KEY,
    UserTitle VARCHAR(20) NOT NULL DEFAULT '',
    UserForename VARCHAR(50) NOT NULL DEFAULT '',
    UserSurname VARCHAR(50) NOT NULL DEFAULT '',
    GOCNumber VARCHAR(20) NOT NULL DEFAULT ''
);

CREATE TABLE GP (
    GPID INT AUTO_INCREMENT PRIMARY KEY,
    GPTitle VARCHAR(20) NOT NULL DEFAULT '',
    GPForename VARCHAR(50) NOT NULL DEFAULT '',
    GPSurname VARCHAR(50) NOT NULL DEFAULT '',
    GPIdentifier VARCHAR(100) NOT NULL DEFAULT '',
    GPAddress1 VARCHAR(100) NOT NULL DEFAULT '',
    GPAddress2 VARCHAR(100) NOT NULL DEFAULT '',
    GPAddress3 VARCHAR(100) NOT NULL DEFAULT '',
    GPAddress4 VARCHAR(100) NOT NULL DEFAULT '',
    GPPostcode VARCHAR(10) NOT NULL DEFAULT '',
    GPEmail VARCHAR(100) NOT NULL DEFAULT '',
    GPPhone VARCHAR(30) NOT NULL DEFAULT ''
);

CREATE TABLE Patient (
    PatientID INT AUTO_INCREMENT PRIMARY KEY,
    PatientIdentifier INT NOT NULL,
    BranchID INT NOT NULL,
    GPID INT NULL,
    NHSNo VARCHAR(20) NOT NULL DEFAULT '',
    Title VARCHAR(20) NOT NULL DEFAULT '',
    Forename VARCHAR(50) NOT NULL DEFAULT '',
    Surname VARCHAR(50) NOT NULL DEFAULT '',
    Gender VARCHAR(10) NOT NULL DEFAULT '',
    Address1 VARCHAR(100) NOT NULL DEFAULT '',
    Address2 VARCHAR(100) NOT NULL DEFAULT '',
    Address3 VARCHAR(100) NOT NULL DEFAULT '',
    Address4 VARCHAR(100) NOT NULL DEFAULT '',
    Address5 VARCHAR(100) NOT NULL DEFAULT '',
    Postcode VARCHAR(10) NOT NULL DEFAULT '',
    DayPhone VARCHAR(30) NOT NULL DEFAULT '',
    EveningPhone VARCHAR(30) NOT NULL DEFAULT '',
    Mobile VARCHAR(30) NOT NULL DEFAULT '',
    HomeEmail VARCHAR(100) NOT NULL DEFAULT '',
    DOB DATE NULL
);

-- A sight test, as the practice system records it
CREATE TABLE Exam (
    ExamID INT AUTO_INCREMENT PRIMARY KEY,
    PatientID INT NOT NULL,
    ExamDate DATETIME NOT NULL,
    OptomUserAccountID INT NOT NULL,
    LeftVision VARCHAR(20) NOT NULL DEFAULT '',
    RightVision VARCHAR(20) NOT NULL DEFAULT '',
    RightSph DECIMAL(5,2) NULL,
    RightCyl DECIMAL(5,2) NULL,
    RightAxis DECIMAL(4,1) NULL,
    LeftSph DECIMAL(5,2) NULL,
    LeftCyl DECIMAL(5,2) NULL,
    LeftAxis DECIMAL(4,1) NULL,
    RightHorizontalDistPrism DOUBLE NULL,
    RightVerticalDistPrism DOUBLE NULL,
    LeftHorizontalDistPrism DOUBLE NULL,
    LeftVerticalDistPrism DOUBLE NULL,
    RightHorizontalNearPrism DOUBLE NULL,
    RightVerticalNearPrism DOUBLE NULL,
    LeftHorizontalNearPrism DOUBLE NULL,
    LeftVerticalNearPrism DOUBLE NULL,
    LeftVA VARCHAR(20) NOT NULL DEFAULT '',
    RightVA VARCHAR(20) NOT NULL DEFAULT '',
    LeftAdd DECIMAL(5,2) NULL,
    RightAdd DECIMAL(5,2) NULL,
    LeftNVA VARCHAR(20) NOT NULL DEFAULT '',
    RightNVA VARCHAR(20) NOT NULL DEFAULT '',
    LeftPinhole VARCHAR(20) NOT NULL DEFAULT '',
    RightPinhole VARCHAR(20) NOT NULL DEFAULT '',
    PressureDateTime DATETIME NULL,
    EquipmentDescription VARCHAR(100) NOT NULL DEFAULT '',
    LeftPressure DECIMAL(4,1) NULL,
    LeftPressure1 DECIMAL(4,1) NULL,
    LeftPressure2 DECIMAL(4,1) NULL,
    LeftPressure3 DECIMAL(4,1) NULL,
    RightPressure DECIMAL(4,1) NULL,
    RightPressure1 DECIMAL(4,1) NULL,
    RightPressure2 DECIMAL(4,1) NULL,
    RightPressure3 DECIMAL(4,1) NULL,
    LeftNotes TEXT NOT NULL DEFAULT '',
    RightNotes TEXT NOT NULL DEFAULT '',
    ReasonForVisit TEXT NOT NULL DEFAULT '',
    GeneralHealth TEXT NOT NULL DEFAULT '',
    OcularHistory TEXT NOT NULL DEFAULT '',
    FamilyHistory TEXT NOT NULL DEFAULT '',
    Medication TEXT NOT NULL DEFAULT '',
    PrescriptionNotes TEXT NOT NULL DEFAULT '',
    ExamOutcome TEXT NOT NULL DEFAULT '',
    DispensingNotes TEXT NOT NULL DEFAULT ''
);

CREATE TABLE NHSUrgencyLevel (
    NHSUrgencyLevelID INT AUTO_INCREMENT PRIMARY KEY,
    LevelName VARCHAR(50) NOT NULL,
    Level VARCHAR(20) NOT NULL
);

CREATE TABLE NHSGPAction (
    NHSGPActionID INT AUTO_INCREMENT PRIMARY KEY,
    ActionName VARCHAR(50) NOT NULL,
    Action VARCHAR(30) NOT NULL
);

CREATE TABLE NHSReferTo (
    NHSReferToID INT AUTO_INCREMENT PRIMARY KEY,
    ReferToName VARCHAR(50) NOT NULL,
    ReferTo VARCHAR(30) NOT NULL
);

CREATE TABLE NHSVAMeasure (
    NHSVAMeasureID INT AUTO_INCREMENT PRIMARY KEY,
    VAMeasureName VARCHAR(10) NOT NULL
);

CREATE TABLE NHSFieldsEquipment (
    NHSFieldsEquipmentID INT AUTO_INCREMENT PRIMARY KEY,
    EquipmentName VARCHAR(100) NOT NULL
);

-- The VA measure and fields equipment a new referral starts with on one computer
CREATE TABLE NHSComputerDefault (
    NHSComputerDefaultID INT AUTO_INCREMENT PRIMARY KEY,
    ComputerID INT NOT NULL,
    NHSVAMeasureID INT NOT NULL,
    NHSFieldsEquipmentID INT NOT NULL
);

CREATE TABLE NHSSupplier (
    NHSSupplierID INT PRIMARY KEY,
    SupplierName VARCHAR(50) NOT NULL
);

-- A branch's account with a referral supplier; keys are stored encrypted
CREATE TABLE NHSBranchData (
    NHSBranchDataID INT AUTO_INCREMENT PRIMARY KEY,
    BranchID INT NOT NULL,
    NHSSupplierID INT NOT NULL,
    APIEndpoint VARCHAR(255) NOT NULL DEFAULT '',
    APIStatusEndpoint VARCHAR(255) NOT NULL DEFAULT '',
    APIPDFEndpoint VARCHAR(255) NOT NULL DEFAULT '',
    APIKey VARCHAR(255) NOT NULL DEFAULT '',
    APIVersion VARCHAR(20) NOT NULL DEFAULT '',
    APIKeyEndpoint VARCHAR(255) NOT NULL DEFAULT '',
    APICreateEndpoint VARCHAR(255) NOT NULL DEFAULT '',
    APIClientID VARCHAR(255) NOT NULL DEFAULT ''
);

CREATE TABLE NHSReferral (
    NHSReferralID INT AUTO_INCREMENT PRIMARY KEY,
    PatientID INT NOT NULL,
    UserAccountID INT NOT NULL,
    LastUpdatedBy INT NOT NULL,
    ServiceGUID VARCHAR(100) NOT NULL DEFAULT '',
    State VARCHAR(50) NOT NULL DEFAULT '',
    SubmittedToID INT NOT NULL DEFAULT 0,
    DateSubmitted DATETIME NULL,
    ReferralDate DATE NOT NULL,
    NHSUrgencyLevelID INT NULL,
    NHSGPActionID INT NULL,
    NHSReferToID INT NULL,
    LeftVAMeasure VARCHAR(10) NOT NULL DEFAULT '',
    RightVAMeasure VARCHAR(10) NOT NULL DEFAULT '',
    LeftVisualField VARCHAR(50) NOT NULL DEFAULT '',
    RightVisualField VARCHAR(50) NOT NULL DEFAULT '',
    LeftCDRatio1 INT NULL,
    LeftCDRatio2 VARCHAR(10) NULL,
    RightCDRatio1 INT NULL,
    RightCDRatio2 VARCHAR(10) NULL,
    LeftDiscAppearance TEXT NOT NULL DEFAULT '',
    RightDiscAppearance TEXT NOT NULL DEFAULT '',
    CycloplegicRefraction BOOLEAN NOT NULL DEFAULT FALSE,
    DilatedFundusExamination BOOLEAN NOT NULL DEFAULT FALSE,
    AdditionalInformation TEXT NOT NULL DEFAULT '',
    FieldsInstrumentUsed VARCHAR(100) NOT NULL DEFAULT '',
    LeftVision VARCHAR(20) NOT NULL DEFAULT '',
    RightVision VARCHAR(20) NOT NULL DEFAULT '',
    LeftSph DECIMAL(5,2) NULL,
    RightSph DECIMAL(5,2) NULL,
    LeftCyl DECIMAL(5,2) NULL,
    RightCyl DECIMAL(5,2) NULL,
    LeftAxis DECIMAL(4,1) NULL,
    RightAxis DECIMAL(4,1) NULL,
    LeftHorizontalDistPrism DOUBLE NULL,
    RightHorizontalDistPrism DOUBLE NULL,
    LeftVerticalDistPrism DOUBLE NULL,
    RightVerticalDistPrism DOUBLE NULL,
    LeftVA VARCHAR(20) NOT NULL DEFAULT '',
    RightVA VARCHAR(20) NOT NULL DEFAULT '',
    LeftAdd DECIMAL(5,2) NULL,
    RightAdd DECIMAL(5,2) NULL,
    LeftHorizontalNearPrism DOUBLE NULL,
    RightHorizontalNearPrism DOUBLE NULL,
    LeftVerticalNearPrism DOUBLE NULL,
    RightVerticalNearPrism DOUBLE NULL,
    LeftNVA VARCHAR(20) NOT NULL DEFAULT '',
    RightNVA VARCHAR(20) NOT NULL DEFAULT '',
    ExamDate DATETIME NULL,
    NHSNo VARCHAR(20) NOT NULL DEFAULT '',
    Title VARCHAR(20) NOT NULL DEFAULT '',
    Forename VARCHAR(50) NOT NULL DEFAULT '',
    Surname VARCHAR(50) NOT NULL DEFAULT '',
    Gender VARCHAR(10) NOT NULL DEFAULT '',
    Address1 VARCHAR(100) NOT NULL DEFAULT '',
    Address2 VARCHAR(100) NOT NULL DEFAULT '',
    Address3 VARCHAR(100) NOT NULL DEFAULT '',
    Address4 VARCHAR(100) NOT NULL DEFAULT '',
    Address5 VARCHAR(100) NOT NULL DEFAULT '',
    Postcode VARCHAR(10) NOT NULL DEFAULT '',
    DayPhone VARCHAR(30) NOT NULL DEFAULT '',
    EveningPhone VARCHAR(30) NOT NULL DEFAULT '',
    Mobile VARCHAR(30) NOT NULL DEFAULT '',
    HomeEmail VARCHAR(100) NOT NULL DEFAULT '',
    DOB DATE NOT NULL,
    GOCNumber VARCHAR(20) NOT NULL DEFAULT '',
    UserTitle VARCHAR(20) NOT NULL DEFAULT '',
    UserForename VARCHAR(50) NOT NULL DEFAULT '',
    UserSurname VARCHAR(50) NOT NULL DEFAULT '',
    BranchName VARCHAR(100) NOT NULL DEFAULT '',
    ODSCode VARCHAR(20) NOT NULL DEFAULT '',
    BranchAddress1 VARCHAR(100) NOT NULL DEFAULT '',
    BranchAddress2 VARCHAR(100) NOT NULL DEFAULT '',
    BranchAddress3 VARCHAR(100) NOT NULL DEFAULT '',
    BranchAddress4 VARCHAR(100) NOT NULL DEFAULT '',
    BranchPostcode VARCHAR(10) NOT NULL DEFAULT '',
    BranchEmail VARCHAR(100) NOT NULL DEFAULT '',
    BranchPhone VARCHAR(30) NOT NULL DEFAULT '',
    GPTitle VARCHAR(20) NOT NULL DEFAULT '',
    GPForename VARCHAR(50) NOT NULL DEFAULT '',
    GPSurname VARCHAR(50) NOT NULL DEFAULT '',
    GPIdentifier VARCHAR(100) NOT NULL DEFAULT '',
    GPODSCode VARCHAR(20) NOT NULL DEFAULT '',
    GPAddress1 VARCHAR(100) NOT NULL DEFAULT '',
    GPAddress2 VARCHAR(100) NOT NULL DEFAULT '',
    GPAddress3 VARCHAR(100) NOT NULL DEFAULT '',
    GPAddress4 VARCHAR(100) NOT NULL DEFAULT '',
    GPPostcode VARCHAR(10) NOT NULL DEFAULT '',
    GPEmail VARCHAR(100) NOT NULL DEFAULT '',
    GPPhone VARCHAR(30) NOT NULL DEFAULT '',
    PressureDateTime DATETIME NULL,
    EquipmentDescription VARCHAR(100) NOT NULL DEFAULT '',
    LeftPressure DECIMAL(4,1) NULL,
    LeftPressure1 DECIMAL(4,1) NULL,
    LeftPressure2 DECIMAL(4,1) NULL,
    LeftPressure3 DECIMAL(4,1) NULL,
    RightPressure DECIMAL(4,1) NULL,
    RightPressure1 DECIMAL(4,1) NULL,
    RightPressure2 DECIMAL(4,1) NULL,
    RightPressure3 DECIMAL(4,1) NULL,
    LeftPinhole VARCHAR(20) NOT NULL DEFAULT '',
    RightPinhole VARCHAR(20) NOT NULL DEFAULT '',
    ReasonForReferral TEXT NOT NULL DEFAULT '',
    GuardianTitle VARCHAR(20) NOT NULL DEFAULT '',
    GuardianForename VARCHAR(50) NOT NULL DEFAULT '',
    GuardianSurname VARCHAR(50) NOT NULL DEFAULT '',
    GuardianAddress1 VARCHAR(100) NOT NULL DEFAULT '',
    GuardianAddress2 VARCHAR(100) NOT NULL DEFAULT '',
    GuardianAddress3 VARCHAR(100) NOT NULL DEFAULT '',
    GuardianAddress4 VARCHAR(100) NOT NULL DEFAULT '',
    GuardianPostcode VARCHAR(10) NOT NULL DEFAULT '',
    PreviousLVA VARCHAR(20) NOT NULL DEFAULT '',
    PreviousLVADate DATETIME NULL,
    PreviousRVA VARCHAR(20) NOT NULL DEFAULT '',
    PreviousRVADate DATETIME NULL,
    AILeft TEXT NOT NULL DEFAULT '',
    AIRight TEXT NOT NULL DEFAULT '',
    AIOther TEXT NOT NULL DEFAULT '',
    SpecialistName VARCHAR(100) NOT NULL DEFAULT '',
    SpecialistAddress1 VARCHAR(100) NOT NULL DEFAULT '',
    SpecialistAddress2 VARCHAR(100) NOT NULL DEFAULT '',
    SpecialistAddress3 VARCHAR(100) NOT NULL DEFAULT '',
    SpecialistAddress4 VARCHAR(100) NOT NULL DEFAULT '',
    SpecialistPostcode VARCHAR(10) NOT NULL DEFAULT ''
);

CREATE TABLE NHSReferralClinicalTerm (
    NHSReferralClinicalTermID INT AUTO_INCREMENT PRIMARY KEY,
    NHSReferralID INT NOT NULL,
    TermText VARCHAR(255) NOT NULL
);

-- What was sent to a supplier: "S" a referral, "C" a status check
CREATE TABLE NHSJSONAudit (
    NHSJSONAuditID INT AUTO_INCREMENT PRIMARY KEY,
    NHSReferralID INT NOT NULL,
    NHSSupplierID INT NOT NULL,
    Action CHAR(1) NOT NULL,
    ServiceGUID VARCHAR(100) NOT NULL DEFAULT '',
    JSON LONGTEXT NOT NULL,
    DateTimeStamp DATETIME NOT NULL
);

CREATE TABLE NHSPostcodeLookupCount (
    LookupCount INT NOT NULL
);
INSERT INTO NHSPostcodeLookupCount VALUES (0);

INSERT INTO NHSUrgencyLevel (LevelName, Level) VALUES ('Routine', 'false'), ('Urgent', 'true');
INSERT INTO NHSGPAction (ActionName, Action) VALUES ('For information only', 'information'), ('Please refer', 'refer'), ('Please review', 'review');
INSERT INTO NHSReferTo (ReferToName, ReferTo) VALUES ('Cataract', 'cataract'), ('Glaucoma', 'glaucoma'), ('Medical retina', 'medicalRetina'), ('Paediatrics', 'paediatrics'), ('General ophthalmology', 'general');
INSERT INTO NHSSupplier (NHSSupplierID, SupplierName) VALUES (1, 'Cinapsis'), (2, 'Opera'), (3, 'EVonnect'), (4, 'Eye-V'), (5, 'Rego'), (6, 'Optimed'), (7, 'Optimed (test)');

DELIMITER //

-- The Main window

CREATE PROCEDURE NHSReferralsByPatientID(IN PatientID INT, IN DateFrom DATETIME, IN DateTo DATETIME, IN BranchID INT)
BEGIN
    SELECT r.ReferralDate, r.UserTitle, r.UserForename, r.UserSurname, p.PatientIdentifier, r.Forename, r.Surname,
           r.State, r.NHSReferralID, r.PatientID
    FROM NHSReferral r
    JOIN Patient p ON p.PatientID = r.PatientID
    WHERE p.BranchID = BranchID AND (PatientID = 0 OR r.PatientID = PatientID)
      AND r.ReferralDate BETWEEN DateFrom AND DateTo
    ORDER BY r.ReferralDate, r.NHSReferralID;
END //

CREATE PROCEDURE NHSGetAPIKey(IN SupplierID INT, IN BranchID INT)
BEGIN
    SELECT d.NHSBranchDataID, d.APIKeyEndpoint, d.APICreateEndpoint, d.APIKey, d.APIClientID
    FROM NHSBranchData d
    WHERE d.NHSSupplierID = SupplierID AND d.BranchID = BranchID;
END //

CREATE PROCEDURE NHSUpdateAPIKey(IN NHSBranchDataID INT, IN APIKey VARCHAR(255))
BEGIN
    UPDATE NHSBranchData d SET d.APIKey = APIKey WHERE d.NHSBranchDataID = NHSBranchDataID;
END //

CREATE PROCEDURE NHSGetPostcodeDetails(IN BranchID INT)
BEGIN
    SELECT b.PostcodeUsername, b.PostcodePassword, b.PostcodeCalled, b.UnitedKingdom, b.CountryID,
           b.PatientFoldersPath, b.GlobalFolderIDs
    FROM Branch b
    WHERE b.BranchID = BranchID;
END //

CREATE PROCEDURE NHSIncrementPostcodeLookupCount()
BEGIN
    UPDATE NHSPostcodeLookupCount c SET c.LookupCount = c.LookupCount + 1;
END //

-- Maintenance: each create, update and delete returns one row whose first column is TRUE when
-- the name or item is in use and nothing was changed

CREATE PROCEDURE NHSVAMeasuresWithZero()
BEGIN
    SELECT 0 AS NHSVAMeasureID, '' AS VAMeasureName
    UNION ALL
    SELECT m.NHSVAMeasureID, m.VAMeasureName FROM NHSVAMeasure m;
END //

CREATE PROCEDURE NHSFieldsEquipmentWithZero()
BEGIN
    SELECT 0 AS NHSFieldsEquipmentID, '' AS EquipmentName
    UNION ALL
    SELECT e.NHSFieldsEquipmentID, e.EquipmentName FROM NHSFieldsEquipment e;
END //

CREATE PROCEDURE NHSComputersInOrder()
BEGIN
    SELECT c.ComputerID, c.ComputerName FROM Computer c ORDER BY c.ComputerName;
END //

CREATE PROCEDURE NHSGetComputerDefaults()
BEGIN
    SELECT d.NHSComputerDefaultID, c.ComputerName, d.NHSVAMeasureID, d.NHSFieldsEquipmentID
    FROM NHSComputerDefault d
    JOIN Computer c ON c.ComputerID = d.ComputerID
    ORDER BY c.ComputerName;
END //

CREATE PROCEDURE NHSCreateVAMeasure(IN VAMeasureName VARCHAR(10))
BEGIN
    IF EXISTS (SELECT 1 FROM NHSVAMeasure m WHERE m.VAMeasureName = VAMeasureName) THEN
        SELECT TRUE AS InUse;
    ELSE
        INSERT INTO NHSVAMeasure (VAMeasureName) VALUES (VAMeasureName);
        SELECT FALSE AS InUse;
    END IF;
END //

CREATE PROCEDURE NHSUpdateVAMeasure(IN NHSVAMeasureID INT, IN VAMeasureName VARCHAR(10))
BEGIN
    IF EXISTS (SELECT 1 FROM NHSVAMeasure m WHERE m.VAMeasureName = VAMeasureName AND m.NHSVAMeasureID <> NHSVAMeasureID) THEN
        SELECT TRUE AS InUse;
    ELSE
        UPDATE NHSVAMeasure m SET m.VAMeasureName = VAMeasureName WHERE m.NHSVAMeasureID = NHSVAMeasureID;
        SELECT FALSE AS InUse;
    END IF;
END //

CREATE PROCEDURE NHSDeleteVAMeasure(IN NHSVAMeasureID INT)
BEGIN
    IF EXISTS (SELECT 1 FROM NHSComputerDefault d WHERE d.NHSVAMeasureID = NHSVAMeasureID) THEN
        SELECT TRUE AS InUse;
    ELSE
        DELETE m FROM NHSVAMeasure m WHERE m.NHSVAMeasureID = NHSVAMeasureID;
        SELECT FALSE AS InUse;
    END IF;
END //

CREATE PROCEDURE NHSCreateFieldsEquipment(IN EquipmentName VARCHAR(100))
BEGIN
    IF EXISTS (SELECT 1 FROM NHSFieldsEquipment e WHERE e.EquipmentName = EquipmentName) THEN
        SELECT TRUE AS InUse;
    ELSE
        INSERT INTO NHSFieldsEquipment (EquipmentName) VALUES (EquipmentName);
        SELECT FALSE AS InUse;
    END IF;
END //

CREATE PROCEDURE NHSUpdateFieldsEquipment(IN NHSFieldsEquipmentID INT, IN EquipmentName VARCHAR(100))
BEGIN
    IF EXISTS (SELECT 1 FROM NHSFieldsEquipment e WHERE e.EquipmentName = EquipmentName AND e.NHSFieldsEquipmentID <> NHSFieldsEquipmentID) THEN
        SELECT TRUE AS InUse;
    ELSE
        UPDATE NHSFieldsEquipment e SET e.EquipmentName = EquipmentName WHERE e.NHSFieldsEquipmentID = NHSFieldsEquipmentID;
        SELECT FALSE AS InUse;
    END IF;
END //

CREATE PROCEDURE NHSDeleteFieldsEquipment(IN NHSFieldsEquipmentID INT)
BEGIN
    IF EXISTS (SELECT 1 FROM NHSComputerDefault d WHERE d.NHSFieldsEquipmentID = NHSFieldsEquipmentID) THEN
        SELECT TRUE AS InUse;
    ELSE
        DELETE e FROM NHSFieldsEquipment e WHERE e.NHSFieldsEquipmentID = NHSFieldsEquipmentID;
        SELECT FALSE AS InUse;
    END IF;
END //

CREATE PROCEDURE NHSCreateComputerDefault(IN ComputerID INT, IN NHSVAMeasureID INT, IN NHSFieldsEquipmentID INT)
BEGIN
    IF EXISTS (SELECT 1 FROM NHSComputerDefault d WHERE d.ComputerID = ComputerID) THEN
        SELECT TRUE AS InUse;
    ELSE
        INSERT INTO NHSComputerDefault (ComputerID, NHSVAMeasureID, NHSFieldsEquipmentID) VALUES (ComputerID, NHSVAMeasureID, NHSFieldsEquipmentID);
        SELECT FALSE AS InUse;
    END IF;
END //

CREATE PROCEDURE NHSUpdateComputerDefault(IN NHSComputerDefaultID INT, IN NHSVAMeasureID INT, IN NHSFieldsEquipmentID INT)
BEGIN
    UPDATE NHSComputerDefault d SET d.NHSVAMeasureID = NHSVAMeasureID, d.NHSFieldsEquipmentID = NHSFieldsEquipmentID
    WHERE d.NHSComputerDefaultID = NHSComputerDefaultID;
    SELECT FALSE AS InUse;
END //

CREATE PROCEDURE NHSDeleteComputerDefault(IN NHSComputerDefaultID INT)
BEGIN
    DELETE d FROM NHSComputerDefault d WHERE d.NHSComputerDefaultID = NHSComputerDefaultID;
    SELECT FALSE AS InUse;
END //

DELIMITER ;

-- The Referral form

DELIMITER //

-- A new referral from the form; the clinical terms arrive as the table-valued @ClinicalTermsTemp
-- (a JSON array of rows, as the SQL Server stand-in hands it on). Returns the new referral's ID.
CREATE PROCEDURE NHSCreateReferral(
    IN PatientID INT,
    IN AILeft TEXT,
    IN AIRight TEXT,
    IN AIOther TEXT,
    IN UserAccountID INT,
    IN LeftVAMeasure VARCHAR(10),
    IN RightVAMeasure VARCHAR(10),
    IN NHSUrgencyLevelID INT,
    IN ReferralDate DATETIME,
    IN GuardianTitle VARCHAR(20),
    IN GuardianForename VARCHAR(50),
    IN GuardianSurname VARCHAR(50),
    IN NHSGPActionID INT,
    IN NHSReferToID INT,
    IN LeftVisualField VARCHAR(50),
    IN RightVisualField VARCHAR(50),
    IN LeftCDRatio1 INT,
    IN LeftCDRatio2 VARCHAR(10),
    IN RightCDRatio1 INT,
    IN RightCDRatio2 VARCHAR(10),
    IN LeftDiscAppearance TEXT,
    IN RightDiscAppearance TEXT,
    IN CycloplegicRefraction BOOLEAN,
    IN DilatedFundusExamination BOOLEAN,
    IN AdditionalInformation TEXT,
    IN FieldsInstrumentUsed VARCHAR(100),
    IN LastUpdatedBy INT,
    IN LeftVision VARCHAR(20),
    IN RightVision VARCHAR(20),
    IN LeftSph DECIMAL(5,2),
    IN RightSph DECIMAL(5,2),
    IN LeftCyl DECIMAL(5,2),
    IN RightCyl DECIMAL(5,2),
    IN LeftAxis DECIMAL(4,1),
    IN RightAxis DECIMAL(4,1),
    IN LeftHorizontalDistPrism DOUBLE,
    IN RightHorizontalDistPrism DOUBLE,
    IN LeftVerticalDistPrism DOUBLE,
    IN RightVerticalDistPrism DOUBLE,
    IN LeftVA VARCHAR(20),
    IN RightVA VARCHAR(20),
    IN LeftAdd DECIMAL(5,2),
    IN RightAdd DECIMAL(5,2),
    IN LeftHorizontalNearPrism DOUBLE,
    IN RightHorizontalNearPrism DOUBLE,
    IN LeftVerticalNearPrism DOUBLE,
    IN RightVerticalNearPrism DOUBLE,
    IN LeftNVA VARCHAR(20),
    IN RightNVA VARCHAR(20),
    IN TestDate DATETIME,
    IN NHSNo VARCHAR(20),
    IN Title VARCHAR(20),
    IN Forename VARCHAR(50),
    IN Surname VARCHAR(50),
    IN Gender VARCHAR(10),
    IN Address1 VARCHAR(100),
    IN Address2 VARCHAR(100),
    IN Address3 VARCHAR(100),
    IN Address4 VARCHAR(100),
    IN Address5 VARCHAR(100),
    IN Postcode VARCHAR(10),
    IN DayPhone VARCHAR(30),
    IN EveningPhone VARCHAR(30),
    IN Mobile VARCHAR(30),
    IN HomeEmail VARCHAR(100),
    IN DOB DATETIME,
    IN GOCNumber VARCHAR(20),
    IN BranchName VARCHAR(100),
    IN OrgCode VARCHAR(20),
    IN BranchAddress1 VARCHAR(100),
    IN BranchAddress2 VARCHAR(100),
    IN BranchAddress3 VARCHAR(100),
    IN BranchAddress4 VARCHAR(100),
    IN BranchPostcode VARCHAR(10),
    IN BranchEmail VARCHAR(100),
    IN BranchPhone VARCHAR(30),
    IN GPTitle VARCHAR(20),
    IN GPForename VARCHAR(50),
    IN GPSurname VARCHAR(50),
    IN GPIdentifier VARCHAR(100),
    IN PressureDateTime DATETIME,
    IN EquipmentDescription VARCHAR(100),
    IN LeftPressure DECIMAL(4,1),
    IN LeftPressure1 DECIMAL(4,1),
    IN LeftPressure2 DECIMAL(4,1),
    IN LeftPressure3 DECIMAL(4,1),
    IN RightPressure DECIMAL(4,1),
    IN RightPressure1 DECIMAL(4,1),
    IN RightPressure2 DECIMAL(4,1),
    IN RightPressure3 DECIMAL(4,1),
    IN LeftFinalPH VARCHAR(20),
    IN RightFinalPH VARCHAR(20),
    IN ReasonForReferral TEXT,
    IN GuardianAddress1 VARCHAR(100),
    IN GuardianAddress2 VARCHAR(100),
    IN GuardianAddress3 VARCHAR(100),
    IN GuardianAddress4 VARCHAR(100),
    IN GuardianPostcode VARCHAR(10),
    IN GPODSCode VARCHAR(20),
    IN GPAddress1 VARCHAR(100),
    IN GPAddress2 VARCHAR(100),
    IN GPAddress3 VARCHAR(100),
    IN GPAddress4 VARCHAR(100),
    IN GPPostcode VARCHAR(10),
    IN GPEmail VARCHAR(100),
    IN GPPhone VARCHAR(30),
    IN PreviousLVA VARCHAR(20),
    IN PreviousLVADate DATETIME,
    IN PreviousRVA VARCHAR(20),
    IN PreviousRVADate DATETIME,
    IN ClinicalTermsTemp LONGTEXT,
    IN UserTitle VARCHAR(20),
    IN UserForename VARCHAR(50),
    IN UserSurname VARCHAR(50),
    IN SupplierID INT,
    IN SpecialistName VARCHAR(100),
    IN SpecialistAddress1 VARCHAR(100),
    IN SpecialistAddress2 VARCHAR(100),
    IN SpecialistAddress3 VARCHAR(100),
    IN SpecialistAddress4 VARCHAR(100),
    IN SpecialistPostcode VARCHAR(10))
BEGIN
    DECLARE newID INT;
    INSERT INTO NHSReferral (PatientID, AILeft, AIRight, AIOther, UserAccountID, LeftVAMeasure, RightVAMeasure,
        NHSUrgencyLevelID, ReferralDate, GuardianTitle, GuardianForename, GuardianSurname, NHSGPActionID,
        NHSReferToID, LeftVisualField, RightVisualField, LeftCDRatio1, LeftCDRatio2, RightCDRatio1,
        RightCDRatio2, LeftDiscAppearance, RightDiscAppearance, CycloplegicRefraction,
        DilatedFundusExamination, AdditionalInformation, FieldsInstrumentUsed, LastUpdatedBy, LeftVision,
        RightVision, LeftSph, RightSph, LeftCyl, RightCyl, LeftAxis, RightAxis, LeftHorizontalDistPrism,
        RightHorizontalDistPrism, LeftVerticalDistPrism, RightVerticalDistPrism, LeftVA, RightVA, LeftAdd,
        RightAdd, LeftHorizontalNearPrism, RightHorizontalNearPrism, LeftVerticalNearPrism,
        RightVerticalNearPrism, LeftNVA, RightNVA, ExamDate, NHSNo, Title, Forename, Surname, Gender,
        Address1, Address2, Address3, Address4, Address5, Postcode, DayPhone, EveningPhone, Mobile,
        HomeEmail, DOB, GOCNumber, BranchName, ODSCode, BranchAddress1, BranchAddress2, BranchAddress3,
        BranchAddress4, BranchPostcode, BranchEmail, BranchPhone, GPTitle, GPForename, GPSurname,
        GPIdentifier, PressureDateTime, EquipmentDescription, LeftPressure, LeftPressure1, LeftPressure2,
        LeftPressure3, RightPressure, RightPressure1, RightPressure2, RightPressure3, LeftPinhole,
        RightPinhole, ReasonForReferral, GuardianAddress1, GuardianAddress2, GuardianAddress3,
        GuardianAddress4, GuardianPostcode, GPODSCode, GPAddress1, GPAddress2, GPAddress3, GPAddress4,
        GPPostcode, GPEmail, GPPhone, PreviousLVA, PreviousLVADate, PreviousRVA, PreviousRVADate,
        UserTitle, UserForename, UserSurname, SubmittedToID, SpecialistName, SpecialistAddress1,
        SpecialistAddress2, SpecialistAddress3, SpecialistAddress4, SpecialistPostcode)
    VALUES (PatientID, AILeft, AIRight, AIOther, UserAccountID, LeftVAMeasure, RightVAMeasure,
        NHSUrgencyLevelID, ReferralDate, GuardianTitle, GuardianForename, GuardianSurname, NHSGPActionID,
        NHSReferToID, LeftVisualField, RightVisualField, LeftCDRatio1, LeftCDRatio2, RightCDRatio1,
        RightCDRatio2, LeftDiscAppearance, RightDiscAppearance, CycloplegicRefraction,
        DilatedFundusExamination, AdditionalInformation, FieldsInstrumentUsed, LastUpdatedBy, LeftVision,
        RightVision, LeftSph, RightSph, LeftCyl, RightCyl, LeftAxis, RightAxis, LeftHorizontalDistPrism,
        RightHorizontalDistPrism, LeftVerticalDistPrism, RightVerticalDistPrism, LeftVA, RightVA, LeftAdd,
        RightAdd, LeftHorizontalNearPrism, RightHorizontalNearPrism, LeftVerticalNearPrism,
        RightVerticalNearPrism, LeftNVA, RightNVA, TestDate, NHSNo, Title, Forename, Surname, Gender,
        Address1, Address2, Address3, Address4, Address5, Postcode, DayPhone, EveningPhone, Mobile,
        HomeEmail, DOB, GOCNumber, BranchName, OrgCode, BranchAddress1, BranchAddress2, BranchAddress3,
        BranchAddress4, BranchPostcode, BranchEmail, BranchPhone, GPTitle, GPForename, GPSurname,
        GPIdentifier, PressureDateTime, EquipmentDescription, LeftPressure, LeftPressure1, LeftPressure2,
        LeftPressure3, RightPressure, RightPressure1, RightPressure2, RightPressure3, LeftFinalPH,
        RightFinalPH, ReasonForReferral, GuardianAddress1, GuardianAddress2, GuardianAddress3,
        GuardianAddress4, GuardianPostcode, GPODSCode, GPAddress1, GPAddress2, GPAddress3, GPAddress4,
        GPPostcode, GPEmail, GPPhone, PreviousLVA, PreviousLVADate, PreviousRVA, PreviousRVADate,
        UserTitle, UserForename, UserSurname, SupplierID, SpecialistName, SpecialistAddress1,
        SpecialistAddress2, SpecialistAddress3, SpecialistAddress4, SpecialistPostcode);
    SET newID = LAST_INSERT_ID();
    INSERT INTO NHSReferralClinicalTerm (NHSReferralID, TermText)
    SELECT newID, j.TermText FROM JSON_TABLE(ClinicalTermsTemp, '$[*]' COLUMNS (TermText VARCHAR(255) PATH '$[0]')) j;
    SELECT newID AS NHSReferralID;
END //

-- Saves the form over an existing referral; what the referral captured of the exam notes
-- (AILeft, AIRight, AIOther) stays as it was created.
CREATE PROCEDURE NHSUpdateReferral(
    IN NHSReferralID INT,
    IN UserAccountID INT,
    IN LeftVAMeasure VARCHAR(10),
    IN RightVAMeasure VARCHAR(10),
    IN NHSUrgencyLevelID INT,
    IN ReferralDate DATETIME,
    IN GuardianTitle VARCHAR(20),
    IN GuardianForename VARCHAR(50),
    IN GuardianSurname VARCHAR(50),
    IN NHSGPActionID INT,
    IN NHSReferToID INT,
    IN LeftVisualField VARCHAR(50),
    IN RightVisualField VARCHAR(50),
    IN LeftCDRatio1 INT,
    IN LeftCDRatio2 VARCHAR(10),
    IN RightCDRatio1 INT,
    IN RightCDRatio2 VARCHAR(10),
    IN LeftDiscAppearance TEXT,
    IN RightDiscAppearance TEXT,
    IN CycloplegicRefraction BOOLEAN,
    IN DilatedFundusExamination BOOLEAN,
    IN AdditionalInformation TEXT,
    IN FieldsInstrumentUsed VARCHAR(100),
    IN LastUpdatedBy INT,
    IN LeftVision VARCHAR(20),
    IN RightVision VARCHAR(20),
    IN LeftSph DECIMAL(5,2),
    IN RightSph DECIMAL(5,2),
    IN LeftCyl DECIMAL(5,2),
    IN RightCyl DECIMAL(5,2),
    IN LeftAxis DECIMAL(4,1),
    IN RightAxis DECIMAL(4,1),
    IN LeftHorizontalDistPrism DOUBLE,
    IN RightHorizontalDistPrism DOUBLE,
    IN LeftVerticalDistPrism DOUBLE,
    IN RightVerticalDistPrism DOUBLE,
    IN LeftVA VARCHAR(20),
    IN RightVA VARCHAR(20),
    IN LeftAdd DECIMAL(5,2),
    IN RightAdd DECIMAL(5,2),
    IN LeftHorizontalNearPrism DOUBLE,
    IN RightHorizontalNearPrism DOUBLE,
    IN LeftVerticalNearPrism DOUBLE,
    IN RightVerticalNearPrism DOUBLE,
    IN LeftNVA VARCHAR(20),
    IN RightNVA VARCHAR(20),
    IN TestDate DATETIME,
    IN NHSNo VARCHAR(20),
    IN Title VARCHAR(20),
    IN Forename VARCHAR(50),
    IN Surname VARCHAR(50),
    IN Gender VARCHAR(10),
    IN Address1 VARCHAR(100),
    IN Address2 VARCHAR(100),
    IN Address3 VARCHAR(100),
    IN Address4 VARCHAR(100),
    IN Address5 VARCHAR(100),
    IN Postcode VARCHAR(10),
    IN DayPhone VARCHAR(30),
    IN EveningPhone VARCHAR(30),
    IN Mobile VARCHAR(30),
    IN HomeEmail VARCHAR(100),
    IN DOB DATETIME,
    IN GOCNumber VARCHAR(20),
    IN BranchName VARCHAR(100),
    IN OrgCode VARCHAR(20),
    IN BranchAddress1 VARCHAR(100),
    IN BranchAddress2 VARCHAR(100),
    IN BranchAddress3 VARCHAR(100),
    IN BranchAddress4 VARCHAR(100),
    IN BranchPostcode VARCHAR(10),
    IN BranchEmail VARCHAR(100),
    IN BranchPhone VARCHAR(30),
    IN GPTitle VARCHAR(20),
    IN GPForename VARCHAR(50),
    IN GPSurname VARCHAR(50),
    IN GPIdentifier VARCHAR(100),
    IN PressureDateTime DATETIME,
    IN EquipmentDescription VARCHAR(100),
    IN LeftPressure DECIMAL(4,1),
    IN LeftPressure1 DECIMAL(4,1),
    IN LeftPressure2 DECIMAL(4,1),
    IN LeftPressure3 DECIMAL(4,1),
    IN RightPressure DECIMAL(4,1),
    IN RightPressure1 DECIMAL(4,1),
    IN RightPressure2 DECIMAL(4,1),
    IN RightPressure3 DECIMAL(4,1),
    IN LeftFinalPH VARCHAR(20),
    IN RightFinalPH VARCHAR(20),
    IN ReasonForReferral TEXT,
    IN GuardianAddress1 VARCHAR(100),
    IN GuardianAddress2 VARCHAR(100),
    IN GuardianAddress3 VARCHAR(100),
    IN GuardianAddress4 VARCHAR(100),
    IN GuardianPostcode VARCHAR(10),
    IN GPODSCode VARCHAR(20),
    IN GPAddress1 VARCHAR(100),
    IN GPAddress2 VARCHAR(100),
    IN GPAddress3 VARCHAR(100),
    IN GPAddress4 VARCHAR(100),
    IN GPPostcode VARCHAR(10),
    IN GPEmail VARCHAR(100),
    IN GPPhone VARCHAR(30),
    IN PreviousLVA VARCHAR(20),
    IN PreviousLVADate DATETIME,
    IN PreviousRVA VARCHAR(20),
    IN PreviousRVADate DATETIME,
    IN ClinicalTermsTemp LONGTEXT,
    IN UserTitle VARCHAR(20),
    IN UserForename VARCHAR(50),
    IN UserSurname VARCHAR(50),
    IN SupplierID INT,
    IN SpecialistName VARCHAR(100),
    IN SpecialistAddress1 VARCHAR(100),
    IN SpecialistAddress2 VARCHAR(100),
    IN SpecialistAddress3 VARCHAR(100),
    IN SpecialistAddress4 VARCHAR(100),
    IN SpecialistPostcode VARCHAR(10))
BEGIN
    UPDATE NHSReferral r SET
        r.UserAccountID = UserAccountID, r.LeftVAMeasure = LeftVAMeasure,
        r.RightVAMeasure = RightVAMeasure, r.NHSUrgencyLevelID = NHSUrgencyLevelID,
        r.ReferralDate = ReferralDate, r.GuardianTitle = GuardianTitle,
        r.GuardianForename = GuardianForename, r.GuardianSurname = GuardianSurname,
        r.NHSGPActionID = NHSGPActionID, r.NHSReferToID = NHSReferToID,
        r.LeftVisualField = LeftVisualField, r.RightVisualField = RightVisualField,
        r.LeftCDRatio1 = LeftCDRatio1, r.LeftCDRatio2 = LeftCDRatio2, r.RightCDRatio1 = RightCDRatio1,
        r.RightCDRatio2 = RightCDRatio2, r.LeftDiscAppearance = LeftDiscAppearance,
        r.RightDiscAppearance = RightDiscAppearance, r.CycloplegicRefraction = CycloplegicRefraction,
        r.DilatedFundusExamination = DilatedFundusExamination,
        r.AdditionalInformation = AdditionalInformation, r.FieldsInstrumentUsed = FieldsInstrumentUsed,
        r.LastUpdatedBy = LastUpdatedBy, r.LeftVision = LeftVision, r.RightVision = RightVision,
        r.LeftSph = LeftSph, r.RightSph = RightSph, r.LeftCyl = LeftCyl, r.RightCyl = RightCyl,
        r.LeftAxis = LeftAxis, r.RightAxis = RightAxis,
        r.LeftHorizontalDistPrism = LeftHorizontalDistPrism,
        r.RightHorizontalDistPrism = RightHorizontalDistPrism,
        r.LeftVerticalDistPrism = LeftVerticalDistPrism, r.RightVerticalDistPrism = RightVerticalDistPrism,
        r.LeftVA = LeftVA, r.RightVA = RightVA, r.LeftAdd = LeftAdd, r.RightAdd = RightAdd,
        r.LeftHorizontalNearPrism = LeftHorizontalNearPrism,
        r.RightHorizontalNearPrism = RightHorizontalNearPrism,
        r.LeftVerticalNearPrism = LeftVerticalNearPrism, r.RightVerticalNearPrism = RightVerticalNearPrism,
        r.LeftNVA = LeftNVA, r.RightNVA = RightNVA, r.ExamDate = TestDate, r.NHSNo = NHSNo,
        r.Title = Title, r.Forename = Forename, r.Surname = Surname, r.Gender = Gender,
        r.Address1 = Address1, r.Address2 = Address2, r.Address3 = Address3, r.Address4 = Address4,
        r.Address5 = Address5, r.Postcode = Postcode, r.DayPhone = DayPhone, r.EveningPhone = EveningPhone,
        r.Mobile = Mobile, r.HomeEmail = HomeEmail, r.DOB = DOB, r.GOCNumber = GOCNumber,
        r.BranchName = BranchName, r.ODSCode = OrgCode, r.BranchAddress1 = BranchAddress1,
        r.BranchAddress2 = BranchAddress2, r.BranchAddress3 = BranchAddress3,
        r.BranchAddress4 = BranchAddress4, r.BranchPostcode = BranchPostcode, r.BranchEmail = BranchEmail,
        r.BranchPhone = BranchPhone, r.GPTitle = GPTitle, r.GPForename = GPForename,
        r.GPSurname = GPSurname, r.GPIdentifier = GPIdentifier, r.PressureDateTime = PressureDateTime,
        r.EquipmentDescription = EquipmentDescription, r.LeftPressure = LeftPressure,
        r.LeftPressure1 = LeftPressure1, r.LeftPressure2 = LeftPressure2, r.LeftPressure3 = LeftPressure3,
        r.RightPressure = RightPressure, r.RightPressure1 = RightPressure1,
        r.RightPressure2 = RightPressure2, r.RightPressure3 = RightPressure3, r.LeftPinhole = LeftFinalPH,
        r.RightPinhole = RightFinalPH, r.ReasonForReferral = ReasonForReferral,
        r.GuardianAddress1 = GuardianAddress1, r.GuardianAddress2 = GuardianAddress2,
        r.GuardianAddress3 = GuardianAddress3, r.GuardianAddress4 = GuardianAddress4,
        r.GuardianPostcode = GuardianPostcode, r.GPODSCode = GPODSCode, r.GPAddress1 = GPAddress1,
        r.GPAddress2 = GPAddress2, r.GPAddress3 = GPAddress3, r.GPAddress4 = GPAddress4,
        r.GPPostcode = GPPostcode, r.GPEmail = GPEmail, r.GPPhone = GPPhone, r.PreviousLVA = PreviousLVA,
        r.PreviousLVADate = PreviousLVADate, r.PreviousRVA = PreviousRVA,
        r.PreviousRVADate = PreviousRVADate, r.UserTitle = UserTitle, r.UserForename = UserForename,
        r.UserSurname = UserSurname, r.SubmittedToID = SupplierID, r.SpecialistName = SpecialistName,
        r.SpecialistAddress1 = SpecialistAddress1, r.SpecialistAddress2 = SpecialistAddress2,
        r.SpecialistAddress3 = SpecialistAddress3, r.SpecialistAddress4 = SpecialistAddress4,
        r.SpecialistPostcode = SpecialistPostcode
    WHERE r.NHSReferralID = NHSReferralID;
    DELETE t FROM NHSReferralClinicalTerm t WHERE t.NHSReferralID = NHSReferralID;
    INSERT INTO NHSReferralClinicalTerm (NHSReferralID, TermText)
    SELECT NHSReferralID, j.TermText FROM JSON_TABLE(ClinicalTermsTemp, '$[*]' COLUMNS (TermText VARCHAR(255) PATH '$[0]')) j;
END //

DELIMITER ;

DELIMITER //

-- The branch's referral suppliers, after a first row that stands for none chosen
CREATE PROCEDURE NHSSuppliersByBranchID(IN BranchID INT)
BEGIN
    SELECT 0 AS NHSSupplierID, '(None)' AS SupplierName, '' AS APIEndpoint, '' AS APIStatusEndpoint,
           '' AS APIPDFEndpoint, '' AS APIKey, '' AS APIVersion
    UNION ALL
    SELECT s.NHSSupplierID, s.SupplierName, d.APIEndpoint, d.APIStatusEndpoint, d.APIPDFEndpoint, d.APIKey, d.APIVersion
    FROM NHSBranchData d
    JOIN NHSSupplier s ON s.NHSSupplierID = d.NHSSupplierID
    WHERE d.BranchID = BranchID
    ORDER BY NHSSupplierID;
END //

-- The patient with the latest sight test (and the one before it for the previous VAs), its
-- optometrist, the branch, the GP, and this computer's default VA measure and fields equipment
CREATE PROCEDURE NHSGetReferralDefaultValues(IN PatientID INT, IN ComputerName VARCHAR(100))
BEGIN
    SELECT p.PatientIdentifier, p.NHSNo, p.Title, p.Forename, p.Surname, p.Gender, p.Address1, p.Address2, p.Address3,
           p.Address4, p.Address5, p.Postcode, p.DayPhone, p.EveningPhone, p.Mobile, p.HomeEmail, p.DOB,
           COALESCE(e.LeftVision, '') AS LeftVision, COALESCE(e.RightVision, '') AS RightVision,
           e.RightSph, e.RightCyl, e.RightAxis, e.LeftSph, e.LeftCyl, e.LeftAxis,
           e.RightHorizontalDistPrism, e.RightVerticalDistPrism, e.LeftHorizontalDistPrism, e.LeftVerticalDistPrism,
           e.RightHorizontalNearPrism, e.RightVerticalNearPrism, e.LeftHorizontalNearPrism, e.LeftVerticalNearPrism,
           COALESCE(e.LeftVA, '') AS LeftVA, COALESCE(e.RightVA, '') AS RightVA, e.LeftAdd, e.RightAdd,
           COALESCE(e.LeftNVA, '') AS LeftNVA, COALESCE(e.RightNVA, '') AS RightNVA, e.ExamDate,
           COALESCE(e.LeftPinhole, '') AS LeftPinhole, COALESCE(e.RightPinhole, '') AS RightPinhole,
           e.PressureDateTime, COALESCE(e.EquipmentDescription, '') AS EquipmentDescription,
           e.LeftPressure, e.LeftPressure1, e.LeftPressure2, e.LeftPressure3,
           e.RightPressure, e.RightPressure1, e.RightPressure2, e.RightPressure3,
           COALESCE(e.LeftNotes, '') AS LeftNotes, COALESCE(e.RightNotes, '') AS RightNotes,
           COALESCE(e.ReasonForVisit, '') AS ReasonForVisit, COALESCE(e.GeneralHealth, '') AS GeneralHealth,
           COALESCE(e.OcularHistory, '') AS OcularHistory, COALESCE(e.FamilyHistory, '') AS FamilyHistory,
           COALESCE(e.Medication, '') AS Medication, COALESCE(e.PrescriptionNotes, '') AS PrescriptionNotes,
           COALESCE(e.ExamOutcome, '') AS ExamOutcome, COALESCE(e.DispensingNotes, '') AS DispensingNotes,
           COALESCE(pe.LeftVA, '') AS PreviousLVA, COALESCE(pe.RightVA, '') AS PreviousRVA, pe.ExamDate AS PreviousRXDate,
           COALESCE(u.UserAccountID, 0) AS OptomUserAccountID, COALESCE(u.GOCNumber, '') AS GOCNumber,
           COALESCE(u.UserTitle, '') AS UserTitle, COALESCE(u.UserForename, '') AS UserForename,
           COALESCE(u.UserSurname, '') AS UserSurname,
           b.BranchName, b.ODSCode, b.Address1 AS BranchAddress1, b.Address2 AS BranchAddress2, b.Address3 AS BranchAddress3,
           b.Address4 AS BranchAddress4, b.Postcode AS BranchPostcode, b.Email AS BranchEmail, b.Phone AS BranchPhone,
           COALESCE(g.GPTitle, '') AS GPTitle, COALESCE(g.GPForename, '') AS GPForename, COALESCE(g.GPSurname, '') AS GPSurname,
           COALESCE(g.GPIdentifier, '') AS GPIdentifier, COALESCE(g.GPAddress1, '') AS GPAddress1,
           COALESCE(g.GPAddress2, '') AS GPAddress2, COALESCE(g.GPAddress3, '') AS GPAddress3,
           COALESCE(g.GPAddress4, '') AS GPAddress4, COALESCE(g.GPPostcode, '') AS GPPostcode,
           COALESCE(g.GPEmail, '') AS GPEmail, COALESCE(g.GPPhone, '') AS GPPhone,
           COALESCE(m.VAMeasureName, '') AS VAMeasure, COALESCE(f.EquipmentName, '') AS FieldsEquipment
    FROM Patient p
    JOIN Branch b ON b.BranchID = p.BranchID
    LEFT JOIN Exam e ON e.ExamID = (SELECT x.ExamID FROM Exam x WHERE x.PatientID = p.PatientID ORDER BY x.ExamDate DESC, x.ExamID DESC LIMIT 1)
    LEFT JOIN Exam pe ON pe.ExamID = (SELECT x.ExamID FROM Exam x WHERE x.PatientID = p.PatientID ORDER BY x.ExamDate DESC, x.ExamID DESC LIMIT 1 OFFSET 1)
    LEFT JOIN UserAccount u ON u.UserAccountID = e.OptomUserAccountID
    LEFT JOIN GP g ON g.GPID = p.GPID
    LEFT JOIN Computer c ON c.ComputerName = ComputerName
    LEFT JOIN NHSComputerDefault d ON d.ComputerID = c.ComputerID
    LEFT JOIN NHSVAMeasure m ON m.NHSVAMeasureID = d.NHSVAMeasureID
    LEFT JOIN NHSFieldsEquipment f ON f.NHSFieldsEquipmentID = d.NHSFieldsEquipmentID
    WHERE p.PatientID = PatientID;
END //

CREATE PROCEDURE NHSGetReferral(IN NHSReferralID INT)
BEGIN
    SELECT p.PatientIdentifier, r.*
    FROM NHSReferral r
    JOIN Patient p ON p.PatientID = r.PatientID
    WHERE r.NHSReferralID = NHSReferralID;
END //

CREATE PROCEDURE NHSGetClinicalTerms(IN NHSReferralID INT)
BEGIN
    SELECT t.TermText FROM NHSReferralClinicalTerm t
    WHERE t.NHSReferralID = NHSReferralID
    ORDER BY t.NHSReferralClinicalTermID;
END //

CREATE PROCEDURE NHSDeleteReferral(IN NHSReferralID INT)
BEGIN
    DELETE t FROM NHSReferralClinicalTerm t WHERE t.NHSReferralID = NHSReferralID;
    DELETE r FROM NHSReferral r WHERE r.NHSReferralID = NHSReferralID;
END //

-- The supplier's answer to a submission, and the JSON sent, as an audit row with the action "S"
CREATE PROCEDURE NHSSubmitReferral(IN NHSReferralID INT, IN ServiceGUID VARCHAR(100), IN State VARCHAR(50), IN NHSSupplierID INT, IN JSON LONGTEXT)
BEGIN
    UPDATE NHSReferral r SET r.ServiceGUID = ServiceGUID, r.State = State, r.SubmittedToID = NHSSupplierID, r.DateSubmitted = CURDATE()
    WHERE r.NHSReferralID = NHSReferralID;
    INSERT INTO NHSJSONAudit (NHSReferralID, NHSSupplierID, Action, ServiceGUID, JSON, DateTimeStamp)
    VALUES (NHSReferralID, NHSSupplierID, 'S', ServiceGUID, JSON, NOW());
END //

-- A status check's answer, and the JSON of the check as an audit row with the action "C"
CREATE PROCEDURE NHSUpdateReferralState(IN NHSReferralID INT, IN State VARCHAR(50), IN NHSSupplierID INT, IN JSON LONGTEXT)
BEGIN
    UPDATE NHSReferral r SET r.State = State WHERE r.NHSReferralID = NHSReferralID;
    INSERT INTO NHSJSONAudit (NHSReferralID, NHSSupplierID, Action, ServiceGUID, JSON, DateTimeStamp)
    SELECT r.NHSReferralID, NHSSupplierID, 'C', r.ServiceGUID, JSON, NOW() FROM NHSReferral r WHERE r.NHSReferralID = NHSReferralID;
END //

CREATE PROCEDURE NHSGetJSONAudit(IN PatientID INT)
BEGIN
    SELECT a.DateTimeStamp, COALESCE(s.SupplierName, '') AS SupplierName, a.Action, a.ServiceGUID, a.JSON
    FROM NHSJSONAudit a
    JOIN NHSReferral r ON r.NHSReferralID = a.NHSReferralID
    LEFT JOIN NHSSupplier s ON s.NHSSupplierID = a.NHSSupplierID
    WHERE r.PatientID = PatientID
    ORDER BY a.DateTimeStamp, a.NHSJSONAuditID;
END //

DELIMITER ;
