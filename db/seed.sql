-- The plainest data a first start needs: one company, clinic and department, the user the start signs
-- in ("admin", named in src/App.config), the contact types and the animal statuses the code compares with.

INSERT INTO tbl_Conserns (col_ID, col_Consern) VALUES (1, 'Clinic company');
INSERT INTO tbl_Clinics (col_ID, col_Clinic, col_ConsernID, col_VisitAddress) VALUES (1, 'Clinic', 1, NULL);
INSERT INTO tbl_Departments (col_ID, col_Department, col_ClinicID, col_VisitAddress) VALUES (1, 'Department', 1, NULL);

INSERT INTO tbl_Users (col_ID, col_Name, col_FirstName, col_LastName, col_EndDate, col_IsResponsiblePersonal)
VALUES (1, 'admin', 'Admin', 'Clinic', NULL, 0);
INSERT INTO tbl_UserAccountClients (col_UserID, col_DepartmentID) VALUES (1, 1);

-- col_ContactTypeEnumID: 1 phone (business / telephone number), 2 mobile (cellular), 3 e-mail, 4 fax, 5 private phone
INSERT INTO tbl_ContactTypes (col_ID, col_ContactType, col_ContactTypeEnumID) VALUES
  (1, 'Phone', 1), (2, 'Mobile', 2), (3, 'E-mail', 3), (4, 'Fax', 4), (5, 'Private phone', 5);

-- col_StatusTypeEnumID: TorriTixDataContext.AnimalStatusTypeEnum (1 active, 2 inactive, 3 deceased)
INSERT INTO tbl_AnimalStatus (col_ID, col_AnimalStatus, col_StatusTypeEnumID) VALUES
  (1, 'Active', 1), (2, 'Inactive', 2), (3, 'Deceased', 3);
