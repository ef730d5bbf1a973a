-- Banquet prices by tariff keys (xBook VillBanqRentaSalon, xBook.VillaBanquets.vb): the price of NumDias days at the
-- normal rate, and the per-day promotional price of the days beyond Salon.diasAdicional (the row with
-- fechalimite 01/01/01). Columns from the given SQL.
CREATE TABLE Promoprecio (
    umt NVARCHAR(50),
    umb NVARCHAR(50),
    NumDias INT,
    fechalimite DATETIME,
    Precio DECIMAL(18,2)
)
GO
