-- Banquet halls by tariff keys (xBook VillBanqRentaSalon, xBook.VillaBanquets.vb): the days a stay may last at the
-- normal price (diasAdicional) for the umt/umb pair. Columns from the given SQL.
CREATE TABLE Salon (
    umt NVARCHAR(50),
    umb NVARCHAR(50),
    diasAdicional INT
)
GO
