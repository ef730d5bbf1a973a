-- Login retries (INTENTOS) of each machine by its MAC address, with the machine's description
-- (CoreFoundation ABCP CLS_LockTable).
CREATE TABLE BLOQUEO_EQUIPOS (
    MAC VARCHAR(50) NOT NULL PRIMARY KEY,
    INFO_EQUIPO NVARCHAR(255),
    INTENTOS INT NOT NULL
)
GO
