-- The satellite programs and their licences (CoreFoundation CHK_NET.DataLayer.CLS_SatelliteDAL, from
-- CHK_NET.EntityObjects.CLS_SatelliteInfo). Serial key, expiration, verification date and licence
-- flag are kept encrypted (EVRERA CLS_Encryption); a new row is active and dated when it is written.
CREATE TABLE SatelliteProgram (
    SP_ProgramCode VARCHAR(50) NOT NULL PRIMARY KEY,
    SP_SerialKey NVARCHAR(500) NULL,
    SP_ExpirationDate NVARCHAR(200) NULL,
    SP_version VARCHAR(50) NULL,
    SP_VerificationDate NVARCHAR(200) NULL,
    SP_LicenseEnabled NVARCHAR(200) NULL,
    sp_creationdate DATETIME NOT NULL DEFAULT GETDATE(),
    sp_isactive BIT NOT NULL DEFAULT 1
)
GO
