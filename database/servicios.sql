-- Services and their banquet tariffs (xBook CamBanqRentaSalon, xBook.CamBanquets.vb): the services chosen in the
-- event's ComboTipoEvento cell, priced per room count (1-4 adultBanket, 5-8 adultCoktail, priceAdditional
-- for each one over 8). Columns from the given SQL.
CREATE TABLE servicios (
    idServicio INT PRIMARY KEY,
    Descripcion NVARCHAR(100),
    adultBanket DECIMAL(18,2),
    adultCoktail DECIMAL(18,2),
    priceAdditional DECIMAL(18,2)
)
GO
