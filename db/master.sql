-- Catalog master: the quiz's high score (MobileWebApplication), one row for the best player.

CREATE TABLE Userrecord (
    UserName varchar(50) PRIMARY KEY,
    MaxScore int
);
