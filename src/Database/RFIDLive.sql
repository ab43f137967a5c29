-- RFIDLive: the tables DBManager reads and writes, in schema RFID.
-- Each table's columns stand in the order its INSERT ... VALUES fills them.
-- A table's ProductId is the GTIN-14, except in tblProducts and the certificate tables, where
-- it is the product's own id.
CREATE SCHEMA RFID
GO

CREATE TABLE RFID.tblProducts (
    GTIN14          NCHAR(14)      NOT NULL PRIMARY KEY,
    ProductId       NVARCHAR(20)   NOT NULL,
    Description     NVARCHAR(100)  NOT NULL,
    InvertLabel     BIT            NOT NULL,
    MaxPerPallet    INT            NOT NULL,
    RFIDEnabled     BIT            NOT NULL
)
GO

-- TargetCount and MaxCount hold text whose last four characters are the count, e.g. LN030150.
CREATE TABLE RFID.tblProductionStatus (
    ProductId       NCHAR(14)      NOT NULL,
    LineName        NVARCHAR(20)   NOT NULL,
    ProductionDate  DATE           NOT NULL,
    TargetCount     NVARCHAR(20)   NULL,
    MaxCount        NVARCHAR(20)   NULL,
    RFIDCount       INT            NULL
)
GO

CREATE TABLE RFID.tblShippingStatus (
    LineId          INT            NOT NULL,
    ShipDate        DATE           NULL,
    NextShipCount   INT            NULL,
    UpdateTime      DATETIME       NULL,
    ProductId       NCHAR(14)      NULL,
    LineName        NVARCHAR(20)   NULL,
    PalletId        NVARCHAR(20)   NULL,
    RFIDTag         NCHAR(24)      NULL
)
GO

CREATE TABLE RFID.tblTagActivity (
    SGTIN96         NCHAR(24)      NOT NULL,
    ProductId       NCHAR(14)      NOT NULL,
    SensorId        NVARCHAR(50)   NULL,
    ReaderId        NVARCHAR(50)   NULL,
    ObsId           NVARCHAR(50)   NULL,
    UpdateTime      DATETIME       NOT NULL
)
GO

CREATE TABLE RFID.tblTagStatus (
    SGTIN96         NCHAR(24)      NOT NULL PRIMARY KEY,
    ProductId       NCHAR(14)      NOT NULL,
    LastReaderId    NVARCHAR(50)   NULL,
    PalletId        NVARCHAR(20)   NULL,
    UpdateTime      DATETIME       NOT NULL
)
GO

CREATE TABLE RFID.tblSAPPost (
    SensorId        NVARCHAR(50)   NULL,
    ReaderId        NVARCHAR(50)   NULL,
    ObsId           NVARCHAR(50)   NULL,
    TimeStamp       DATETIME       NOT NULL,
    Data            NVARCHAR(4000) NULL,
    StatusCode      INT            NULL
)
GO

CREATE TABLE RFID.tblSAPReply (
    SensorId        NVARCHAR(50)   NULL,
    ReaderId        NVARCHAR(50)   NULL,
    ObsId           NVARCHAR(50)   NULL,
    TimeStamp       DATETIME       NOT NULL,
    Data            NVARCHAR(4000) NULL,
    MessageNum      INT            NULL,
    ExtCmd          NVARCHAR(50)   NULL
)
GO

CREATE TABLE RFID.tblCertOfCompliance (
    ProductId       NVARCHAR(20)   NOT NULL PRIMARY KEY,
    CompliesWith    NVARCHAR(200)  NOT NULL,
    Manufacturer    NVARCHAR(200)  NOT NULL,
    Contact         NVARCHAR(200)  NOT NULL,
    Issuer          NVARCHAR(100)  NOT NULL,
    Tester          NVARCHAR(100)  NOT NULL,
    DateOfTest      DATETIME       NULL
)
GO

CREATE TABLE RFID.tblCertOfComplianceLog (
    SerialDate      DATE           NOT NULL,
    ProductionLine  NVARCHAR(20)   NOT NULL,
    ProductId       NVARCHAR(20)   NOT NULL,
    CompliesWith    NVARCHAR(200)  NULL,
    Manufacturer    NVARCHAR(200)  NULL,
    Contact         NVARCHAR(200)  NULL,
    Issuer          NVARCHAR(100)  NULL,
    Tester          NVARCHAR(100)  NULL,
    DateOfTest      DATETIME       NULL
)
GO
