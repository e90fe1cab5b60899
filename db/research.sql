-- The research database: schema and a small sample data set.
-- Runs on SQL Server (in the research database) and in the SQL Server stand-in (stubs/SqlServer).
CREATE TABLE merged_data_table (
    Sponsor_Award_Number nvarchar(50),
    Account_Number nvarchar(20),
    KC_Award_Number nvarchar(20),
    Document_Number nvarchar(20),
    KC_Award_Version int,
    PCR_ID nvarchar(20),
    Award_Status nvarchar(30),
    Award_Type nvarchar(30),
    Activity_Type nvarchar(30),
    Transaction_Type nvarchar(30),
    Current_Action_Amount decimal(18,2),
    Direct_Cost decimal(18,2),
    Indirect_Direct_Cost decimal(18,2),
    Notice_Date datetime,
    Project_Title nvarchar(200),
    School nvarchar(100),
    Department nvarchar(100),
    PI_Person_ID nvarchar(20),
    PI_Name nvarchar(100),
    Number_of_COPI int,
    Sponsor_Code nvarchar(20),
    Sponsor_Acronym nvarchar(20),
    Sponsor_Name nvarchar(200),
    Sponsor_Type nvarchar(50),
    Prime_Sponsor_Code nvarchar(20),
    Prime_Sponsor_Acronym nvarchar(20),
    Prime_Sponsor_Name nvarchar(200),
    Project_Start_Date datetime,
    Current_Period_End_Date datetime,
    Project_End_Date datetime,
    Anticipated_Total decimal(18,2),
    Obligated_Amount_To_Date decimal(18,2),
    On_Campus_Rate decimal(18,2),
    Off_Campus_Rate decimal(18,2),
    Max_Account_Number nvarchar(20),
    Co_PI_Name nvarchar(100),
    Document_Finalized_Date datetime,
    dept_original nvarchar(100)
);
CREATE TABLE Grant_mapping (PI_Name nvarchar(100), Grant_Department nvarchar(100));
CREATE TABLE Grant_exception (PI_Name nvarchar(100), Grant_Department nvarchar(100));
CREATE TABLE NIH_mapping (PI_Name nvarchar(100), NIH_Department nvarchar(100));
CREATE TABLE NIH_exception (PI_Name nvarchar(100), NIH_Department nvarchar(100));
CREATE TABLE PI_Department_Mapping (PI_Name nvarchar(100), Grant_Department nvarchar(100), NIH_Department nvarchar(100));
CREATE TABLE Almost_PI_Department_mapping (PI_Name nvarchar(100));
GO
CREATE VIEW CleanDataView AS SELECT Sponsor_Award_Number, Account_Number, Department, PI_Name, Current_Action_Amount, Notice_Date, Transaction_Type, Sponsor_Type FROM merged_data_table WHERE Department IS NOT NULL AND PI_Name IS NOT NULL;
GO
CREATE VIEW CleanData123 AS SELECT DISTINCT Sponsor_Award_Number, Sponsor_Type FROM merged_data_table WHERE Sponsor_Type IS NOT NULL;
GO
CREATE VIEW GrantClinicalTotal AS SELECT dm.PI_Name, dm.Grant_Department, SUM(cd.Current_Action_Amount) AS Action_Amount FROM PI_Department_Mapping dm INNER JOIN CleanDataView cd ON cd.PI_Name = dm.PI_Name AND cd.Department = dm.Grant_Department WHERE dm.Grant_Department LIKE '%Clinical Trials' GROUP BY dm.PI_Name, dm.Grant_Department;
GO
CREATE VIEW GrantnonClinicalTotal AS SELECT dm.PI_Name, dm.Grant_Department, SUM(cd.Current_Action_Amount) AS Action_Amount FROM PI_Department_Mapping dm INNER JOIN CleanDataView cd ON cd.PI_Name = dm.PI_Name AND cd.Department = dm.Grant_Department WHERE dm.Grant_Department NOT LIKE '%Clinical Trials' GROUP BY dm.PI_Name, dm.Grant_Department;
GO
CREATE VIEW NIHClinicalTotal AS SELECT dm.PI_Name, dm.NIH_Department, SUM(cd.Current_Action_Amount) AS Action_Amount FROM PI_Department_Mapping dm INNER JOIN CleanDataView cd ON cd.PI_Name = dm.PI_Name AND cd.Department = dm.NIH_Department WHERE dm.NIH_Department LIKE '%Clinical Trials' GROUP BY dm.PI_Name, dm.NIH_Department;
GO
CREATE VIEW NIHnonClinicalTotal AS SELECT dm.PI_Name, dm.NIH_Department, SUM(cd.Current_Action_Amount) AS Action_Amount FROM PI_Department_Mapping dm INNER JOIN CleanDataView cd ON cd.PI_Name = dm.PI_Name AND cd.Department = dm.NIH_Department WHERE dm.NIH_Department NOT LIKE '%Clinical Trials' GROUP BY dm.PI_Name, dm.NIH_Department;
GO
INSERT INTO merged_data_table (Sponsor_Award_Number, Account_Number, KC_Award_Number, Document_Number, KC_Award_Version, PCR_ID, Award_Status, Award_Type, Activity_Type, Transaction_Type, Current_Action_Amount, Direct_Cost, Indirect_Direct_Cost, Notice_Date, Project_Title, School, Department, PI_Person_ID, PI_Name, Number_of_COPI, Sponsor_Code, Sponsor_Acronym, Sponsor_Name, Sponsor_Type, Prime_Sponsor_Code, Prime_Sponsor_Acronym, Prime_Sponsor_Name, Project_Start_Date, Current_Period_End_Date, Project_End_Date, Anticipated_Total, Obligated_Amount_To_Date, On_Campus_Rate, Off_Campus_Rate, Max_Account_Number, Co_PI_Name, Document_Finalized_Date, dept_original) VALUES
    ('AW-1001', '51-1001', 'KC-0001', 'DOC-0001', 1, 'PCR-001', 'Active', 'Grant', 'Research', 'New', 1500.25, 1000.25, 500.00, '2014-07-15', 'Heart rhythm study', 'Medicine', 'Cardiology', 'P083', 'Smith', 0, 'NIH01', 'NIH', 'National Institutes of Health', 'Federal', 'NIH01', 'NIH', 'National Institutes of Health', '2014-07-01', '2015-06-30', '2017-06-30', 4500.75, 1500.25, 0.55, 0.26, '51-1001', 'Brown', '2014-07-15', 'Cardiology'),
    ('AW-1001', '51-1001', 'KC-0002', 'DOC-0002', 2, 'PCR-002', 'Active', 'Grant', 'Research', 'Supplement', 250.50, 200.50, 50.00, '2014-11-03', 'Heart rhythm study', 'Medicine', 'Cardiology', 'P083', 'Smith', 1, 'NIH01', 'NIH', 'National Institutes of Health', 'Federal', 'NIH01', 'NIH', 'National Institutes of Health', '2014-07-01', '2015-06-30', '2017-06-30', 751.50, 250.50, 0.55, 0.26, '51-1001', NULL, '2014-11-03', 'Cardiology'),
    ('AW-1002', '42-2001', 'KC-0003', 'DOC-0003', 1, 'PCR-003', 'Active', 'Grant', 'Research', 'New', 3200.75, 2400.75, 800.00, '2015-01-10', 'Tumor markers', 'Medicine', 'Oncology', 'P074', 'Jones', 2, 'FND02', 'AHA', 'American Heart Association', 'Foundation', 'FND02', 'AHA', 'American Heart Association', '2015-07-01', '2016-06-30', '2018-06-30', 9602.25, 3200.75, 0.55, 0.26, '42-2001', 'Brown', '2015-01-10', 'Oncology'),
    ('AW-1003', '51-3001', 'KC-0004', 'DOC-0004', 2, 'PCR-004', 'Active', 'Grant', 'Research', 'Continuation', 4100.40, 3000.40, 1100.00, '2015-08-20', 'Phase II trial', 'Medicine', 'Oncology Clinical Trials', 'P076', 'Lee', 0, 'IND03', 'PHX', 'Pharmex Inc', 'Industry', 'IND03', 'PHX', 'Pharmex Inc', '2015-07-01', '2016-06-30', '2018-06-30', 12301.20, 4100.40, 0.55, 0.26, '51-3001', NULL, '2015-08-20', 'Oncology Clinical Trials'),
    ('AW-1004', '42-4001', 'KC-0005', 'DOC-0005', 1, 'PCR-005', 'Active', 'Grant', 'Research', 'New', 980.60, 700.60, 280.00, '2014-03-12', 'Child growth cohort', 'Medicine', 'Pediatrics', 'P080', 'Patel', 1, 'NIH01', 'NIH', 'National Institutes of Health', 'Federal', 'NIH01', 'NIH', 'National Institutes of Health', '2014-07-01', '2015-06-30', '2017-06-30', 2941.80, 980.60, 0.55, 0.26, '42-4001', 'Brown', '2014-03-12', 'Pediatrics'),
    ('AW-1005', '51-5001', 'KC-0006', 'DOC-0006', 2, 'PCR-006', 'Active', 'Grant', 'Research', 'New', 2100.30, 1500.30, 600.00, '2016-01-25', 'Sleep and memory', 'Medicine', 'Neuroscience', 'P080', 'Patel', 2, 'FND02', 'AHA', 'American Heart Association', 'Foundation', 'FND02', 'AHA', 'American Heart Association', '2016-07-01', '2017-06-30', '2019-06-30', 6300.90, 2100.30, 0.55, 0.26, '51-5001', NULL, '2016-01-25', 'Neuroscience'),
    ('AW-1006', '42-6001', 'KC-0007', 'DOC-0007', 1, 'PCR-007', 'Active', 'Grant', 'Research', 'Continuation', 5000.10, 4000.10, 1000.00, '2015-05-05', 'Diabetes trial', 'Medicine', 'Internal Medicine Clinical Trials', 'P074', 'Jones', 0, 'NIH01', 'NIH', 'National Institutes of Health', 'Federal', 'NIH01', 'NIH', 'National Institutes of Health', '2015-07-01', '2016-06-30', '2018-06-30', 15000.30, 5000.10, 0.55, 0.26, '42-6001', 'Brown', '2015-05-05', 'Internal Medicine Clinical Trials'),
    ('AW-1007', '51-7001', 'KC-0008', 'DOC-0008', 2, 'PCR-008', 'Active', 'Grant', 'Research', 'New', 1200.45, 900.45, 300.00, '2013-09-30', 'Stent materials', 'Medicine', 'Cardiology', 'P071', 'Garcia', 1, 'IND03', 'PHX', 'Pharmex Inc', 'Industry', 'IND03', 'PHX', 'Pharmex Inc', '2013-07-01', '2014-06-30', '2016-06-30', 3601.35, 1200.45, 0.55, 0.26, '51-7001', NULL, '2013-09-30', 'Cardiology'),
    ('AW-1008', '42-8001', 'KC-0009', 'DOC-0009', 1, 'PCR-009', 'Active', 'Grant', 'Research', 'Supplement', 750.35, 500.35, 250.00, '2016-04-18', 'Valve imaging', 'Medicine', 'Cardiology', 'P083', 'Smith', 2, 'NIH01', 'NIH', 'National Institutes of Health', 'Federal', 'NIH01', 'NIH', 'National Institutes of Health', '2016-07-01', '2017-06-30', '2019-06-30', 2251.05, 750.35, 0.55, 0.26, '42-8001', 'Brown', '2016-04-18', 'Cardiology'),
    ('AW-1009', '51-9001', 'KC-0010', 'DOC-0010', 2, 'PCR-010', 'Active', 'Grant', 'Research', 'New', 1800.80, 1300.80, 500.00, '2014-12-01', 'Phase I trial', 'Medicine', 'Oncology Clinical Trials', 'P076', 'Lee', 0, 'NIH01', 'NIH', 'National Institutes of Health', 'Federal', 'NIH01', 'NIH', 'National Institutes of Health', '2014-07-01', '2015-06-30', '2017-06-30', 5402.40, 1800.80, 0.55, 0.26, '51-9001', NULL, '2014-12-01', 'Oncology Clinical Trials');
INSERT INTO Grant_mapping (PI_Name, Grant_Department) VALUES ('Smith', 'Cardiology'), ('Jones', 'Oncology'), ('Lee', 'Oncology Clinical Trials');
INSERT INTO Grant_exception (PI_Name, Grant_Department) VALUES ('Patel', 'Pediatrics'), ('Garcia', 'Surgery');
INSERT INTO NIH_mapping (PI_Name, NIH_Department) VALUES ('Smith', 'Internal Medicine'), ('Jones', 'Internal Medicine Clinical Trials'), ('Lee', 'Internal Medicine Clinical Trials');
INSERT INTO NIH_exception (PI_Name, NIH_Department) VALUES ('Patel', 'Neuroscience'), ('Garcia', 'Surgery');
INSERT INTO PI_Department_Mapping (PI_Name, Grant_Department, NIH_Department) VALUES ('Smith', 'Cardiology', 'Internal Medicine'), ('Jones', 'Oncology', 'Internal Medicine Clinical Trials'), ('Lee', 'Oncology Clinical Trials', 'Internal Medicine Clinical Trials'), ('Patel', 'Pediatrics', 'Neuroscience');
INSERT INTO Almost_PI_Department_mapping (PI_Name) VALUES ('Smith'), ('Jones'), ('Lee'), ('Patel'), ('Garcia');
GO
