-- log.mdb: the log database beside the program, opened through ConnectionStringLog / ConexaoLog
-- (Load opens and closes it once; the Log data class reads and writes it).

CREATE TABLE Log (
    usuario TEXT,
    registro TEXT
);
