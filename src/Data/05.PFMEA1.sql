-- Makes 05.PFMEA1.mdb (CN5 and CN100): the failure modes of each process step.
CREATE TABLE FModes (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    OPRecordID INTEGER,
    FM TEXT,
    FEPlant TEXT,
    FECustomer TEXT,
    FEEndUser TEXT,
    SRatingV4 INTEGER,
    S1 INTEGER,
    S2 INTEGER,
    S3 INTEGER,
    SCSymbolType TEXT,
    SCSymbolValue TEXT
);
