-- The serial keys given to each satellite program (CoreFoundation CHK_NET.DataLayer.CLS_SatelliteDAL:
-- RegisterSatellite and RegisterSatelliteSerialKey add a row each time).
CREATE TABLE HardwareSerial (
    HS_ProgramCode VARCHAR(50) NOT NULL,
    HS_serialkey NVARCHAR(500) NULL
)
GO
