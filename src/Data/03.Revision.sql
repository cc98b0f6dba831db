-- Makes 03.Revision.mdb (CN3): the revision records of the PFD, the control plan and the PFMEA.
CREATE TABLE PFDRev (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    PartIDRecord INTEGER,
    PFDNo TEXT,
    Reason TEXT,
    RevNo TEXT,
    EffDate DATETIME,
    Details TEXT,
    FormatNo TEXT,
    FormatRevNo TEXT,
    FormatEffDate TEXT
);

CREATE TABLE CpRev (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    PartIDRecord INTEGER,
    CB1 INTEGER,
    CB2 INTEGER,
    CB3 INTEGER,
    CB4 INTEGER,
    CPNo TEXT,
    CPOrigDate DATETIME,
    RevNo TEXT,
    EffDate DATETIME,
    Reason INTEGER,
    ECNo TEXT,
    Details TEXT,
    KeyContactName TEXT,
    KeyContactPhone TEXT,
    SuppPlantAppDate TEXT,
    CustEnggAppDate TEXT,
    CustQualApvlDate TEXT,
    OtherAppDate TEXT,
    FormatNo TEXT,
    FormatRevNo TEXT,
    FormatEffDate TEXT,
    Note TEXT
);

CREATE TABLE FMEARev5 (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    PartIDRecord INTEGER,
    DocNo TEXT,
    Reason TEXT,
    Scope TEXT,
    CFT TEXT,
    ProcRespo TEXT,
    StartDate DATETIME,
    RevNo TEXT,
    EffDate DATETIME,
    Details TEXT,
    ConfiLevel TEXT,
    FormatNo TEXT,
    FormatRevNo TEXT,
    FormatEffDate TEXT
);
