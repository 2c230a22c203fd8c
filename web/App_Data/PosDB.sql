-- PosDB (SQL Server in the original) as SQLite: the tables and columns that Mantenimientos.vb reads.
-- The build makes App_Data/PosDB.db from this text with sqlite3; no rows.
CREATE TABLE PedidoenEspera (
    PedidoId INTEGER PRIMARY KEY,
    PedClienteNam VARCHAR(100),
    PedFecEntrega DATETIME
);

CREATE TABLE PedidoenEsperaDet (
    PedidoId INTEGER,
    Codigo VARCHAR(20),
    PedDesProd VARCHAR(100),
    PedCantidad DECIMAL(18,2),
    PedPrecio DECIMAL(18,2),
    PedNeto DECIMAL(18,2)
);
