-- Seed of the SQL Server stand-in: the database Clinic, invented data.
CREATE TABLE Patients (PatientID INTEGER PRIMARY KEY, LName NVARCHAR(50) NOT NULL, FName NVARCHAR(50) NOT NULL);
CREATE TABLE Visits (
  VisitID INTEGER PRIMARY KEY, PatientID INT NOT NULL REFERENCES Patients(PatientID), VDate DATETIME NOT NULL);
CREATE TABLE Prescriptions (
  PrescriptionID INTEGER PRIMARY KEY, PatientID INT NOT NULL REFERENCES Patients(PatientID), Drug NVARCHAR(50) NOT NULL);
INSERT INTO Patients VALUES (1, 'Horak', 'Milan'), (2, 'Ivanova', 'Dana'), (3, 'Jurik', 'Pavol'), (4, 'Kovac', 'Lucia');
INSERT INTO Visits VALUES (1, 1, '2024-02-10'), (2, 1, '2024-05-18');
INSERT INTO Prescriptions VALUES (1, 2, 'Ibuprofen');
