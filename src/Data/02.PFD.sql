-- Makes 02.PFD.mdb (CN2): the process steps of each part and their 4M elements.
CREATE TABLE ProcessSteps (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    PartIDRecord INTEGER,
    OPNo INTEGER,
    OPName TEXT,
    Symbol INTEGER,
    Machine TEXT,
    Function TEXT
);

CREATE TABLE Elements (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    OPRecordID INTEGER,
    ElementType INTEGER,
    EleName TEXT,
    EleFunction TEXT
);
