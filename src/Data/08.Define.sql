-- Makes 08.Define.mdb (CN8): the lists of Define (customers, symbols, machines, team, methods).
CREATE TABLE Customers (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    Name TEXT COLLATE NOCASE,
    Location TEXT COLLATE NOCASE,
    SCode TEXT
);

CREATE TABLE SpChr (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    Description TEXT,
    SymbolType INTEGER,
    SymbolValue TEXT
);

CREATE TABLE MachineList (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    MachineName TEXT
);

CREATE TABLE CFT (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    Name TEXT
);

CREATE TABLE ControlMethods (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    Name TEXT
);

CREATE TABLE EvaluationMethods (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    Name TEXT
);
