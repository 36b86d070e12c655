-- The program's database, written for PostgreSQL, the engine behind the SQL Server stand-in
-- (stubs/SqlServer). Plainest working form: the tables and columns that the program's SQL names,
-- the login's Users table, and the four stored procedures that AppraisalReportRevised calls.
-- Loading it again changes nothing that is there.

CREATE TABLE IF NOT EXISTS Users (UserName text PRIMARY KEY, Password text NOT NULL, CentreCodes text NOT NULL);
CREATE TABLE IF NOT EXISTS studycentres (studycentrecode text);
CREATE TABLE IF NOT EXISTS TemplateQ (TempName text);
CREATE TABLE IF NOT EXISTS templateOpt (TempName text);
CREATE TABLE IF NOT EXISTS BatchDetails (CentCode text, BatchCode text);
CREATE TABLE IF NOT EXISTS BatchAssociation (cstudy text, BatchCode text, Eno text, EndDate date);
CREATE TABLE IF NOT EXISTS enrollments (enrollmentno text, sid text);
CREATE TABLE IF NOT EXISTS studentid (studid text, CandidateName text, candidatemailid text, fathermail text,
    mothermail text, candidatemobile text, fathermobile text, mothermobile text);
CREATE TABLE IF NOT EXISTS FbValidat (PassCode serial PRIMARY KEY, ENo text, BatchCode text, Phase text,
    DatOfCreat date, AlreadySubmit text, F1 text, F2 text, F3 text, F4 text, F5 text, CentCode text);
CREATE TABLE IF NOT EXISTS Circular (CentCode text, BatchCode text, Circular text, DOC date, Subject text,
    filepath text, Phase text, FID text, PassCode text, Type text);
CREATE TABLE IF NOT EXISTS fbcrp (FacultyID text, CentCode text);
CREATE TABLE IF NOT EXISTS FBCOMMENTENTRY (CentCode text, FID text, BatchCode text, Phase text);
CREATE TABLE IF NOT EXISTS FeedBackSave (CentCode text, FID text, BatchCode text, Phase text, FBDate date);
CREATE TABLE IF NOT EXISTS LogTab (CentCode text, Template text, BatchCode text, Phase text, Fac1 text, Fac2 text,
    Fac3 text, Fac4 text, Fac5 text, Fac6 text, DatofFB date, DatofUpload timestamp, UploadedBy text);

-- The tables that the appraisal report reads, rebuilt by the procedures below.
CREATE TABLE IF NOT EXISTS FBAppraisalRep_New_J2 (FBDate date, FID text, CentCode text, Feedbacks bigint);
CREATE TABLE IF NOT EXISTS FacultyReward_J (CentCode text, FID text, Feedbacks bigint);
CREATE TABLE IF NOT EXISTS TimeKeeperDataForAppraisalRep (CentCode text, EmpCode text, Dates date, Feedbacks bigint);

-- Refresh: the whole centre's feedback days between the dates.
CREATE OR REPLACE PROCEDURE sp_AppraisalRep_Final_J2(Startdate date, Enddate date, CentCode text) LANGUAGE sql AS $$
    DELETE FROM FBAppraisalRep_New_J2;
    INSERT INTO FBAppraisalRep_New_J2 SELECT s.FBDate, s.FID, s.CentCode, count(*) FROM FeedBackSave s
        WHERE s.CentCode = sp_AppraisalRep_Final_J2.CentCode AND s.FBDate BETWEEN Startdate AND Enddate
        GROUP BY s.FBDate, s.FID, s.CentCode;
$$;

-- One faculty's feedback days at the centre between the dates.
CREATE OR REPLACE PROCEDURE sp_FB_Appraisal_New_J2(Startdate date, Enddate date, CentCode text, FacultyID text) LANGUAGE sql AS $$
    DELETE FROM FBAppraisalRep_New_J2;
    INSERT INTO FBAppraisalRep_New_J2 SELECT s.FBDate, s.FID, s.CentCode, count(*) FROM FeedBackSave s
        WHERE s.CentCode = sp_FB_Appraisal_New_J2.CentCode AND s.FID = FacultyID AND s.FBDate BETWEEN Startdate AND Enddate
        GROUP BY s.FBDate, s.FID, s.CentCode;
$$;

-- One faculty's feedback count at the centre.
CREATE OR REPLACE PROCEDURE sp_getfacultyreward_J(Centre text, FacultyID text) LANGUAGE sql AS $$
    DELETE FROM FacultyReward_J;
    INSERT INTO FacultyReward_J SELECT s.CentCode, s.FID, count(*) FROM FeedBackSave s
        WHERE s.CentCode = Centre AND s.FID = FacultyID GROUP BY s.CentCode, s.FID;
$$;

-- One faculty's (ToEmpCode) days with feedback at the centre between the dates.
CREATE OR REPLACE PROCEDURE sp_Get_TimeKeeperDataForAppraisalRep(SD date, ED date, CC text, ToEmpCode text) LANGUAGE sql AS $$
    DELETE FROM TimeKeeperDataForAppraisalRep;
    INSERT INTO TimeKeeperDataForAppraisalRep SELECT s.CentCode, s.FID, s.FBDate, count(*) FROM FeedBackSave s
        WHERE s.CentCode = CC AND s.FID = ToEmpCode AND s.FBDate BETWEEN SD AND ED GROUP BY s.CentCode, s.FID, s.FBDate;
$$;
