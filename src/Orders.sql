-- The Orders table that OrdersBO reads and writes (SQLite); the database assigns or_pk.
CREATE TABLE Orders (
    or_pk INTEGER PRIMARY KEY,
    or_cust_pk INTEGER NOT NULL,
    or_ponumber VARCHAR(25) NOT NULL,
    or_Created DATETIME NOT NULL,
    or_Version INTEGER NOT NULL,
    ReceivedDate DATETIME NULL
);
