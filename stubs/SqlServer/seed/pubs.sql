-- Seed of the SQL Server stand-in: the database pubs, invented data.
CREATE TABLE authors (
  au_id NVARCHAR(11) PRIMARY KEY, au_lname NVARCHAR(40) NOT NULL, au_fname NVARCHAR(20) NOT NULL,
  phone NVARCHAR(12), city NVARCHAR(20), state NVARCHAR(2), contract BIT NOT NULL);
INSERT INTO authors VALUES
 ('111-11-1111', 'Ashby', 'Clara', '408 555-0101', 'Menlo Park', 'CA', 1),
 ('222-22-2222', 'Brook', 'Daniel', '415 555-0102', 'Oakland', 'CA', 1),
 ('333-33-3333', 'Carver', 'Helen', '801 555-0103', 'Salt Lake City', 'UT', 0),
 ('444-44-4444', 'Dunn', 'Marcus', '615 555-0104', 'Nashville', 'TN', 1),
 ('555-55-5555', 'Ellis', 'Rita', '503 555-0105', 'Corvallis', 'OR', 1);
