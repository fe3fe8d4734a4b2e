-- Catalog master: the quiz's high score (003_MobileWebApplication), which reads and updates the
-- first row, so the table starts with one.

CREATE TABLE Userrecord (
    UserName varchar(50) PRIMARY KEY,
    MaxScore int
);

INSERT INTO Userrecord (UserName, MaxScore) VALUES ('Nobody', 0);
