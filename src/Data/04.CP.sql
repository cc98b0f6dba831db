-- Makes 04.CP.mdb (CN4): the control plan characteristics of each process step.
CREATE TABLE CP (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    PartIDRecord INTEGER,
    OPNoRecord INTEGER,
    CharNo INTEGER,
    CharType INTEGER,
    Char TEXT,
    Spec TEXT,
    SCSymbolType TEXT,
    SCSymbolValue TEXT,
    EvMethod TEXT,
    SampleSize TEXT,
    Frequency TEXT,
    ControlMethod TEXT,
    ReactionPlan TEXT,
    Owner TEXT,
    EPNo TEXT
);
