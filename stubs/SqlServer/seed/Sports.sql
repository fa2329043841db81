-- Seed of the SQL Server stand-in: the database Sports, invented data.
CREATE TABLE Teams (TeamID INT PRIMARY KEY, TeamName NVARCHAR(50) NOT NULL);
CREATE TABLE Players (
  PlayerID INTEGER PRIMARY KEY, LName NVARCHAR(50) NOT NULL, FName NVARCHAR(50) NOT NULL,
  PNumber INT NOT NULL, BDate DATETIME NOT NULL, TeamID INT NOT NULL REFERENCES Teams(TeamID));
INSERT INTO Teams VALUES (1, 'Eagles'), (2, 'Sharks'), (3, 'Wolves');
INSERT INTO Players VALUES
 (1, 'Adams', 'Jack', 7, '1990-03-12', 1),
 (2, 'Baker', 'Liam', 11, '2008-06-01', 1),
 (3, 'Clark', 'Noah', 23, '2016-09-20', 1),
 (4, 'Davis', 'Owen', 4, '1995-01-30', 2),
 (5, 'Evans', 'Ryan', 15, '2015-04-11', 2),
 (6, 'Foster', 'Adam', 9, '2008-11-05', 3),
 (7, 'Grant', 'Luke', 30, '1988-07-22', 3);
