-- The lines of the inventory transfers (xBook's book configuration check ValidateBookCounters: the
-- lines of a document, clvOficial and num, and the type of its first one). Columns from the given SQL.
CREATE TABLE Mod_BR_InvTraD (
    clvOficial VARCHAR(20),
    num VARCHAR(20),
    lin INT
)
GO
