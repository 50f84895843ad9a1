-- The service's database: the saved factures and the two procedures MainService calls.
CREATE TABLE Factures (
    ID bigint NOT NULL PRIMARY KEY,
    NetCode bigint NOT NULL,
    Number int NOT NULL,
    FactureTypeID int NULL,
    ProvinceID tinyint NULL,
    CountryID tinyint NULL,
    Numbers varchar(1000) NULL,
    MuseumIDs varchar(1000) NULL,
    Prices varchar(1000) NULL,
    Payments varchar(200) NULL,
    Email varchar(200) NULL,
    Mobile varchar(20) NULL,
    [Foreign] bit NULL
)
GO
CREATE PROCEDURE SelectFactureAll
AS
SELECT Number, ID, NetCode FROM Factures ORDER BY Number DESC
GO
CREATE PROCEDURE SaveFacture
    @Numbers varchar(1000) = NULL,
    @MuseumIDs varchar(1000) = NULL,
    @Prices varchar(1000) = NULL,
    @FactureTypeID int,
    @ProvinceID tinyint,
    @CountryID tinyint,
    @Payments varchar(200),
    @Email varchar(200) = NULL,
    @Mobile varchar(20),
    @Foreign bit,
    @ID bigint,
    @NetCode bigint
AS
DELETE FROM Factures WHERE ID = @ID
INSERT INTO Factures (ID, NetCode, Number, FactureTypeID, ProvinceID, CountryID, Numbers, MuseumIDs, Prices, Payments, Email, Mobile, [Foreign])
VALUES (@ID, @NetCode, CAST(SUBSTRING(CAST(@NetCode AS varchar(30)), 14, 30) AS int), @FactureTypeID, @ProvinceID, @CountryID, @Numbers, @MuseumIDs, @Prices, @Payments, @Email, @Mobile, @Foreign)
SELECT ID, NetCode FROM Factures WHERE ID = @ID
GO
