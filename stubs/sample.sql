-- Stand-in for the hospital's own data: a short sample that serve/site.sh loads into a new database.
INSERT INTO HOSPITAL (HospitalName, HospitalAddress1, HospitalAddress2, HospitalAddress3, HospitalAddress4, UserLoginValidityIntervel, CentralHospital)
VALUES ('City General Hospital', '12 Park Road', '', 'Springfield', NULL, 20, 0);

INSERT INTO MULTI_HOSPITAL VALUES ('H1', 'City General North Wing', 'North Street', NULL, 'Springfield', NULL);

INSERT INTO OUTLET VALUES
    ('NS01', 'Ward 1 Nursing Station', 'H1', 'NS', 'C', 'N', 'Y', 'PH01', 'CN01'),
    ('NS02', 'Ward 2 Nursing Station', 'H1', 'NS', 'C', 'N', 'N', 'PH01', 'CN02'),
    ('NS03', 'Old Ward Nursing Station', 'H1', 'NS', 'C', 'Y', 'N', NULL, NULL),
    ('LB01', 'Central Laboratory', 'H1', 'LB', 'C', 'N', NULL, NULL, NULL),
    ('PH01', 'Main Pharmacy', 'H1', 'PH', 'C', 'N', NULL, NULL, NULL);

INSERT INTO DOCTOR VALUES ('D1', 'JOHN SMITH', 'C', 'N', 'GEN'), ('D2', 'ANNA LEE', 'C', 'N', 'CAR'), ('D3', 'RAVI KUMAR', 'C', 'N', 'GEN');

INSERT INTO MARKED_DOCTOR VALUES ('U1', 'D2'), ('U1', 'D1');

INSERT INTO MENU_GROUP VALUES (1, 'Patient Care'), (2, 'Reports');

INSERT INTO MENU VALUES
    (101, 1, 'Patient List', '../NS/PatientList.aspx?ou=@Ou_Code&user=@usercode', 0, 'NS', 'MM', 'NS101', 'Y'),
    (102, 1, 'Vital Signs', '../NS/Vitals.aspx', 0, 'NS', 'MM', 'NS102', 'N'),
    (103, 2, 'Census Report', '../Reports/Report.aspx?by=@username&ho=@HoCode', 7, 'NS', 'MM', 'NS103', 'Y'),
    (104, 2, 'Lab Portal', '../Lab/ExtUrlResults.aspx', 0, 'NS', 'MM', 'NS104', 'N'),
    (105, 2, 'Audit Log', '../Reports/Audit.aspx', 0, 'NS', 'MM', 'NS105', 'N');

INSERT INTO USER_MENU_RIGHTS VALUES ('H1', 'U1', 101, 'RW'), ('H1', 'U1', 102, 'R'), ('H1', 'U1', 103, 'R'), ('H1', 'U1', 104, 'R'), ('H1', 'U1', 105, 'W');
