-- Catalog movies: the shop's people, films, videos, customers and orders (Admin, App1,
-- WebApplication1). Columns are in the order that INSERT ... VALUES without a column list
-- needs: Movie, Producer, Video and Orders are filled that way by WebApplication1.

CREATE TABLE Actor (
    ActorID varchar(5) PRIMARY KEY,
    FirstName varchar(50),
    LastName varchar(50),
    DOB datetime,
    Background varchar(255)
);

CREATE TABLE Director (
    DirID varchar(5) PRIMARY KEY,
    FirstName varchar(50),
    LastName varchar(50),
    DOB datetime,
    Background varchar(255)
);

CREATE TABLE Producer (
    ProdID varchar(5) PRIMARY KEY,
    Name varchar(40)
);

CREATE TABLE Movie (
    MovID varchar(5) PRIMARY KEY,
    MovTitle varchar(40),
    DirID varchar(5),
    ProdID varchar(5),
    Duration int,
    Description varchar(255),
    Category varchar(40),
    ReleaseYear int
);

CREATE TABLE Video (
    VideoID varchar(5) PRIMARY KEY,
    MovID varchar(5),
    Format varchar(40),
    Price money
);

CREATE TABLE ActorMovie (
    ActorID varchar(5),
    MovID varchar(5),
    PRIMARY KEY (ActorID, MovID)
);

CREATE TABLE Customer (
    CustID int IDENTITY(1,1) PRIMARY KEY,
    FirstName varchar(50),
    LastName varchar(50),
    Address varchar(25),
    City varchar(25),
    State varchar(15),
    Zip varchar(7),
    Phone varchar(10),
    Email varchar(50),
    DOB datetime,
    CreditCardNum varchar(16),
    CreditCardValidUpto datetime
);

CREATE TABLE Orders (
    OrderID varchar(5) PRIMARY KEY,
    OrderDate datetime,
    CustID int,
    TotalQtyOrdered int,
    OrderValue money
);

CREATE TABLE OrderDetail (
    OrderID varchar(5),
    VideoID varchar(5),
    Qty int,
    PRIMARY KEY (OrderID, VideoID)
);
