-- The program's database on MariaDB: every table, column and stored procedure that the Roster module
-- and Torritix.Data (lib/Torritix/Data) use. Run inside the program's database (scripts/mariadb.sh).
-- Names as in the SQL Server original; dates DATETIME(3), flags BOOLEAN, images LONGBLOB.

SET FOREIGN_KEY_CHECKS = 0;

-- The company, its clinics and their departments
CREATE TABLE tbl_Conserns (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_Consern VARCHAR(100) NOT NULL
) ENGINE=InnoDB;

CREATE TABLE tbl_Clinics (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_Clinic VARCHAR(100) NOT NULL,
  col_ConsernID INT NOT NULL,
  col_VisitAddress VARCHAR(200) NULL,
  CONSTRAINT FK_Clinic_Consern FOREIGN KEY (col_ConsernID) REFERENCES tbl_Conserns (col_ID)
) ENGINE=InnoDB;

CREATE TABLE tbl_Departments (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_Department VARCHAR(100) NOT NULL,
  col_ClinicID INT NOT NULL,
  col_VisitAddress VARCHAR(200) NULL,
  CONSTRAINT FK_Department_Clinic FOREIGN KEY (col_ClinicID) REFERENCES tbl_Clinics (col_ID)
) ENGINE=InnoDB;

-- The program's users (the sign-in looks the user up by col_Name) and the departments they work in
CREATE TABLE tbl_Users (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_Name VARCHAR(100) NOT NULL,
  col_FirstName VARCHAR(100) NULL,
  col_LastName VARCHAR(100) NULL,
  col_EndDate DATETIME(3) NULL,
  col_IsResponsiblePersonal INT NOT NULL DEFAULT 0,
  UNIQUE KEY UQ_Users_Name (col_Name)
) ENGINE=InnoDB;

CREATE TABLE tbl_UserAccountClients (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_UserID INT NOT NULL,
  col_DepartmentID INT NOT NULL,
  CONSTRAINT FK_UserAccountClient_User FOREIGN KEY (col_UserID) REFERENCES tbl_Users (col_ID) ON DELETE CASCADE,
  CONSTRAINT FK_UserAccountClient_Department FOREIGN KEY (col_DepartmentID) REFERENCES tbl_Departments (col_ID)
) ENGINE=InnoDB;

-- Customers, their contacts and animals
CREATE TABLE tbl_ZipCodes (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_ZipCode VARCHAR(20) NOT NULL,
  col_ZipCodeCity VARCHAR(100) NULL
) ENGINE=InnoDB;

CREATE TABLE tbl_Customers (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_Customer VARCHAR(200) NOT NULL,
  col_FirstName VARCHAR(100) NULL,
  col_LastName VARCHAR(100) NULL,
  col_Address VARCHAR(200) NULL,
  col_VisitAddress VARCHAR(200) NULL,
  col_ZipCodeID INT NULL,
  col_PersonalNumber VARCHAR(30) NULL,
  col_BirthDate DATETIME(3) NULL,
  col_IsReferred INT NOT NULL DEFAULT 0,
  col_StdUserID INT NULL,
  AmountOverdue DECIMAL(18,2) NOT NULL DEFAULT 0,
  CONSTRAINT FK_Customer_ZipCode FOREIGN KEY (col_ZipCodeID) REFERENCES tbl_ZipCodes (col_ID),
  CONSTRAINT FK_Customer_User FOREIGN KEY (col_StdUserID) REFERENCES tbl_Users (col_ID)
) ENGINE=InnoDB;

CREATE TABLE tbl_ContactTypes (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_ContactType VARCHAR(50) NOT NULL,
  col_ContactTypeEnumID INT NOT NULL
) ENGINE=InnoDB;

CREATE TABLE tbl_ContactCustomers (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_CustomerID INT NOT NULL,
  col_ContactTypeID INT NOT NULL,
  col_ContactValue VARCHAR(200) NULL,
  col_Comment VARCHAR(200) NULL,
  CONSTRAINT FK_ContactCustomer_Customer FOREIGN KEY (col_CustomerID) REFERENCES tbl_Customers (col_ID) ON DELETE CASCADE,
  CONSTRAINT FK_ContactCustomer_ContactType FOREIGN KEY (col_ContactTypeID) REFERENCES tbl_ContactTypes (col_ID)
) ENGINE=InnoDB;

CREATE TABLE tbl_CustomerContactLogs (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_CustomerID INT NULL,
  col_UserID INT NULL,
  col_ContactValue VARCHAR(200) NULL,
  col_MessageGuid VARCHAR(64) NULL,
  col_TimeReservationID INT NULL,
  KEY IX_CustomerContactLogs_TimeReservation (col_TimeReservationID)
) ENGINE=InnoDB;

CREATE TABLE tbl_AnimalStatus (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_AnimalStatus VARCHAR(50) NOT NULL,
  col_StatusTypeEnumID INT NULL
) ENGINE=InnoDB;

CREATE TABLE tbl_Animals (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_Name VARCHAR(100) NOT NULL,
  col_CustomerID INT NOT NULL,
  col_AnimalStatusID INT NULL,
  col_Species VARCHAR(100) NULL,
  col_Breed VARCHAR(100) NULL,
  col_RegistrationNo VARCHAR(50) NULL,
  col_UserID INT NULL,
  CONSTRAINT FK_Animal_Customer FOREIGN KEY (col_CustomerID) REFERENCES tbl_Customers (col_ID),
  CONSTRAINT FK_Animal_AnimalStatus FOREIGN KEY (col_AnimalStatusID) REFERENCES tbl_AnimalStatus (col_ID)
) ENGINE=InnoDB;

-- Medical records, bills, prices, visits, referrals, reminders
CREATE TABLE tbl_Journals (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_AnimalID INT NOT NULL,
  col_DepartmentID INT NULL,
  col_Date DATETIME(3) NULL,
  col_ResponsibleUserID INT NULL,
  col_IsClosed BOOLEAN NOT NULL DEFAULT FALSE,
  col_IsHospitalized BOOLEAN NOT NULL DEFAULT FALSE,
  CONSTRAINT FK_Journal_Animal FOREIGN KEY (col_AnimalID) REFERENCES tbl_Animals (col_ID)
) ENGINE=InnoDB;

CREATE TABLE tbl_Bills (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_JournalID INT NULL,
  col_BillNumberDisplayed VARCHAR(50) NULL,
  KEY IX_Bills_Journal (col_JournalID)
) ENGINE=InnoDB;

CREATE TABLE tbl_Prices (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_PriceText VARCHAR(200) NOT NULL,
  col_ClinicPrice DECIMAL(18,2) NOT NULL DEFAULT 0,
  col_TaxPercentage DECIMAL(9,2) NOT NULL DEFAULT 0
) ENGINE=InnoDB;

CREATE TABLE tbl_AppointmentVisits (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_AppointmentID INT NOT NULL,
  col_AnimalID INT NOT NULL,
  col_JournalID INT NULL,
  col_UserID INT NULL,
  col_RDate DATETIME(3) NULL,
  KEY IX_AppointmentVisits_Appointment (col_AppointmentID)
) ENGINE=InnoDB;

CREATE TABLE tbl_Referrals (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_AnimalID INT NOT NULL,
  col_Answered DATETIME(3) NULL,
  col_JournalID INT NULL
) ENGINE=InnoDB;

CREATE TABLE tbl_ReminderTypes (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_MeetingDays INT NOT NULL DEFAULT 0,
  col_BookingIntervalDaysAhead INT NOT NULL DEFAULT 0,
  col_RosterLabelID INT NULL,
  col_UseAutobooking BOOLEAN NOT NULL DEFAULT FALSE,
  col_ResponsibleFunctions VARCHAR(500) NULL
) ENGINE=InnoDB;

CREATE TABLE tbl_Reminders (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_DepartmentID INT NOT NULL,
  col_ReminderTypeID INT NOT NULL,
  col_JournalID INT NOT NULL,
  CONSTRAINT FK_Reminder_ReminderType FOREIGN KEY (col_ReminderTypeID) REFERENCES tbl_ReminderTypes (col_ID),
  CONSTRAINT FK_Reminder_Journal FOREIGN KEY (col_JournalID) REFERENCES tbl_Journals (col_ID)
) ENGINE=InnoDB;

CREATE TABLE tbl_TimeReservations (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_Start DATETIME(3) NOT NULL,
  col_End DATETIME(3) NOT NULL,
  col_Subject VARCHAR(200) NULL,
  col_Description TEXT NULL,
  col_TimeReservationUserID INT NULL,
  col_IsImportedToRoster BOOLEAN NULL,
  col_IsSendSms BOOLEAN NULL,
  col_AnimalID INT NULL,
  col_CustomerID INT NULL,
  col_UserID INT NULL
) ENGINE=InnoDB;

-- The roster
CREATE TABLE tbl_SmsTemplates (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_MessageText TEXT NULL
) ENGINE=InnoDB;

CREATE TABLE tbl_RosterLabels (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_LabelID INT NULL,
  col_DisplayName VARCHAR(100) NULL,
  col_Color INT NULL,
  col_AppointmentTypeID INT NULL,
  col_Predefined BOOLEAN NOT NULL DEFAULT FALSE,
  col_Deleted BOOLEAN NULL,
  col_SmsTemplateID INT NULL,
  CONSTRAINT FK_Label_SmsTemplate FOREIGN KEY (col_SmsTemplateID) REFERENCES tbl_SmsTemplates (col_ID)
) ENGINE=InnoDB;

CREATE TABLE tbl_RosterFunctions (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_Name VARCHAR(100) NULL,
  col_Description VARCHAR(500) NULL,
  col_Color INT NULL,
  col_ConcurrentAppointments INT NULL,
  col_DefaultAppointmentDuration INT NULL,
  col_DepartmentID INT NULL,
  col_Inactivated BOOLEAN NOT NULL DEFAULT FALSE,
  col_MaxConcurrentEmployees INT NULL,
  col_StaffingRequirement INT NOT NULL DEFAULT 0,
  col_UseInAppointments BOOLEAN NULL,
  col_ImportedUserID INT NULL,
  col_UserID INT NULL,
  col_OldID INT NULL,
  CONSTRAINT FK_Function_Department FOREIGN KEY (col_DepartmentID) REFERENCES tbl_Departments (col_ID),
  CONSTRAINT FK_Function_User FOREIGN KEY (col_ImportedUserID) REFERENCES tbl_Users (col_ID)
) ENGINE=InnoDB;

CREATE TABLE tbl_RosterEmployees (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_FirstName VARCHAR(100) NULL,
  col_LastName VARCHAR(100) NULL,
  -- The initials of the names, kept by the entity (tbl_RosterEmployee.ShortName) so queries can sort by it
  ShortName VARCHAR(10) NULL,
  col_RefUserID INT NULL,
  col_DepartmentID INT NULL,
  col_Inactivated BOOLEAN NOT NULL DEFAULT FALSE,
  col_ConcurrentAppointments INT NULL,
  col_ConcurrentFunctions INT NULL,
  col_Image LONGBLOB NULL,
  col_UseInAppointments BOOLEAN NULL,
  col_UserID INT NULL,
  col_OldID INT NULL,
  col_Color INT NULL,
  CONSTRAINT FK_Employee_User FOREIGN KEY (col_RefUserID) REFERENCES tbl_Users (col_ID),
  CONSTRAINT FK_Employee_Department FOREIGN KEY (col_DepartmentID) REFERENCES tbl_Departments (col_ID)
) ENGINE=InnoDB;

CREATE TABLE tbl_RosterEmployeeFunctions (
  col_EmployeeID INT NOT NULL,
  col_FunctionID INT NOT NULL,
  PRIMARY KEY (col_EmployeeID, col_FunctionID),
  CONSTRAINT FK_EmployeeFunction_Employee FOREIGN KEY (col_EmployeeID) REFERENCES tbl_RosterEmployees (col_ID) ON DELETE CASCADE,
  CONSTRAINT FK_EmployeeFunction_Function FOREIGN KEY (col_FunctionID) REFERENCES tbl_RosterFunctions (col_ID) ON DELETE CASCADE
) ENGINE=InnoDB;

CREATE TABLE tbl_RosterEmployeeDepartments (
  col_EmployeeID INT NOT NULL,
  col_DepartmentID INT NOT NULL,
  col_UserID INT NULL,
  PRIMARY KEY (col_EmployeeID, col_DepartmentID),
  CONSTRAINT FK_EmployeeDepartment_Employee FOREIGN KEY (col_EmployeeID) REFERENCES tbl_RosterEmployees (col_ID) ON DELETE CASCADE,
  CONSTRAINT FK_EmployeeDepartment_Department FOREIGN KEY (col_DepartmentID) REFERENCES tbl_Departments (col_ID)
) ENGINE=InnoDB;

CREATE TABLE tbl_RosterEmployeeDelegates (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_Delegator INT NOT NULL,
  col_Delegee INT NOT NULL,
  col_UserID INT NULL,
  col_CanViewPrivateAppointments BOOLEAN NOT NULL DEFAULT FALSE,
  col_CanAddPrivateAppointments BOOLEAN NOT NULL DEFAULT FALSE,
  col_CanEditPrivateAppointments BOOLEAN NOT NULL DEFAULT FALSE,
  col_CanDeletePrivateAppointments BOOLEAN NOT NULL DEFAULT FALSE,
  col_CanAddCustomerAppointments BOOLEAN NOT NULL DEFAULT FALSE,
  col_CanEditCustomerAppointments BOOLEAN NOT NULL DEFAULT FALSE,
  col_CanDeleteCustomerAppointments BOOLEAN NOT NULL DEFAULT FALSE,
  CONSTRAINT FK_EmployeeDelegate_Delegator FOREIGN KEY (col_Delegator) REFERENCES tbl_RosterEmployees (col_ID) ON DELETE CASCADE,
  CONSTRAINT FK_EmployeeDelegate_Delegee FOREIGN KEY (col_Delegee) REFERENCES tbl_RosterEmployees (col_ID) ON DELETE CASCADE
) ENGINE=InnoDB;

CREATE TABLE tbl_RosterFunctionDelegates (
  col_FunctionID INT NOT NULL,
  col_Delegee INT NOT NULL,
  col_UserID INT NULL,
  col_CanAddCustomerAppointments BOOLEAN NOT NULL DEFAULT FALSE,
  col_CanEditCustomerAppointments BOOLEAN NOT NULL DEFAULT FALSE,
  col_CanDeleteCustomerAppointments BOOLEAN NOT NULL DEFAULT FALSE,
  PRIMARY KEY (col_FunctionID, col_Delegee),
  CONSTRAINT FK_FunctionDelegate_Function FOREIGN KEY (col_FunctionID) REFERENCES tbl_RosterFunctions (col_ID) ON DELETE CASCADE,
  CONSTRAINT FK_FunctionDelegate_Delegee FOREIGN KEY (col_Delegee) REFERENCES tbl_RosterEmployees (col_ID) ON DELETE CASCADE
) ENGINE=InnoDB;

-- Every entry of the calendar: roster, work time, customer appointments, public holidays, EOC rates
-- (col_AppointmentTypeID). Resources, animals and linked appointments are XML lists.
CREATE TABLE tbl_RosterAppointments (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_AppointmentTypeID INT NOT NULL,
  col_StartDate DATETIME(3) NOT NULL,
  col_EndDate DATETIME(3) NOT NULL,
  col_RecurrenceStart DATETIME(3) NULL,
  col_RecurrenceEnd DATETIME(3) NULL,
  col_RecurrenceInfo MEDIUMTEXT NULL,
  col_ReminderInfo MEDIUMTEXT NULL,
  col_Subject VARCHAR(500) NULL,
  col_Description MEDIUMTEXT NULL,
  col_Location VARCHAR(500) NULL,
  col_Label INT NOT NULL DEFAULT 0,
  col_Status INT NOT NULL DEFAULT 0,
  col_Type INT NOT NULL DEFAULT 0,
  col_AllDay BOOLEAN NOT NULL DEFAULT FALSE,
  col_EmployeeID MEDIUMTEXT NULL,
  col_FunctionID MEDIUMTEXT NULL,
  col_ResourceID MEDIUMTEXT NULL,
  col_CustomerID INT NULL,
  col_AnimalID MEDIUMTEXT NULL,
  col_UserID INT NULL,
  col_CreatedByID INT NULL,
  col_Date DATETIME(3) NULL,
  col_LastUpdateDate DATETIME(3) NULL,
  col_Deleted BOOLEAN NOT NULL DEFAULT FALSE,
  col_LinkedAppointments MEDIUMTEXT NULL,
  col_SmsIsSent BOOLEAN NOT NULL DEFAULT FALSE,
  col_SMSText TEXT NULL,
  col_VisitEnded BOOLEAN NOT NULL DEFAULT FALSE,
  col_OneTimeChargePrice INT NULL,
  col_PricePercentage DECIMAL(9,2) NULL,
  KEY IX_RosterAppointments_Type_Start (col_AppointmentTypeID, col_StartDate)
) ENGINE=InnoDB;

CREATE TABLE tbl_RosterAppointmentsChangelogs (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_AppointmentRowID INT NOT NULL,
  col_AppointmentTypeID INT NOT NULL,
  col_CRUDAction INT NOT NULL,
  col_Timestamp DATETIME(3) NOT NULL,
  col_UserID INT NOT NULL,
  KEY IX_Changelogs_Appointment (col_AppointmentRowID)
) ENGINE=InnoDB;

CREATE TABLE tbl_RosterConfiguration (
  col_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  col_Name VARCHAR(100) NOT NULL,
  col_Value TEXT NULL
) ENGINE=InnoDB;

SET FOREIGN_KEY_CHECKS = 1;

DELIMITER //

-- The users with the first department they work in, for the import of employees.
CREATE PROCEDURE usp_RosterGetUsersWithDepartments()
BEGIN
  SELECT u.col_ID, u.col_Name, u.col_FirstName, u.col_LastName,
         (SELECT MIN(c.col_DepartmentID) FROM tbl_UserAccountClients c WHERE c.col_UserID = u.col_ID) AS col_DepartmentID,
         u.col_EndDate
  FROM tbl_Users u
  ORDER BY u.col_Name;
END //

-- Active animals whose name starts with Name, with their owner and the owner's address.
CREATE PROCEDURE usp_ActiveAnimalAndOwnerByName(IN Name VARCHAR(100))
BEGIN
  SELECT a.col_ID,
         CONCAT(a.col_Name, ' - ', c.col_Customer) AS AnimalAndOwner,
         z.col_ZipCode AS PostalCode,
         z.col_ZipCodeCity AS City,
         c.col_Address AS Address
  FROM tbl_Animals a
  JOIN tbl_Customers c ON c.col_ID = a.col_CustomerID
  JOIN tbl_AnimalStatus s ON s.col_ID = a.col_AnimalStatusID
  LEFT JOIN tbl_ZipCodes z ON z.col_ID = c.col_ZipCodeID
  WHERE s.col_StatusTypeEnumID = 1 AND a.col_Name LIKE CONCAT(Name, '%')
  ORDER BY a.col_Name, c.col_Customer;
END //

DELIMITER ;
