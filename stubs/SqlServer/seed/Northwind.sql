-- Seed of the SQL Server stand-in: the database Northwind, invented data.
CREATE TABLE Employees (
  employeeid INT PRIMARY KEY, lastname NVARCHAR(20) NOT NULL, firstname NVARCHAR(10) NOT NULL,
  title NVARCHAR(30), hiredate DATETIME, country NVARCHAR(15), notes NTEXT);
INSERT INTO Employees VALUES
 (1, 'Novak', 'Jana', 'Sales Representative', '2001-05-01', 'Slovakia', 'Speaks three languages.'),
 (2, 'Kral', 'Peter', 'Vice President, Sales', '2000-08-14', 'Slovakia', 'Joined as a sales representative.'),
 (3, 'Hudson', 'Ellen', 'Sales Representative', '2002-04-01', 'USA', 'Studied chemistry before sales.'),
 (4, 'Marsh', 'Oliver', 'Sales Representative', '2003-05-03', 'USA', 'Runs the training courses.'),
 (5, 'Bauer', 'Stefan', 'Sales Manager', '2003-10-17', 'UK', 'Manages the UK office.'),
 (6, 'Lang', 'Martin', 'Sales Representative', '2003-10-17', 'UK', 'Former army officer.'),
 (7, 'Reed', 'Thomas', 'Sales Representative', '2004-01-02', 'UK', 'Covers the northern region.'),
 (8, 'Varga', 'Eva', 'Inside Sales Coordinator', '2004-03-05', 'USA', 'Reads and writes French.'),
 (9, 'Doyle', 'Anne', 'Sales Representative', '2004-11-15', 'UK', 'Holds a degree in English.');
