-- BrisaLin database schema (SQLite dialect, read through the ADODB replacement in stubs/ADODB).
-- Tables and columns are those the program's code names; declared types follow the team's type
-- contract: BIT = Yes/No (Boolean), DATETIME, INTEGER, DOUBLE, TEXT COLLATE NOCASE.
-- Deleting a User_, Farm or Year relies on the cascades below (PRAGMA foreign_keys=ON).

-- ---------------------------------------------------------------- reference ("static") tables

CREATE TABLE Version (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    Version TEXT COLLATE NOCASE NOT NULL
);

CREATE TABLE Settings (
    Description TEXT COLLATE NOCASE PRIMARY KEY,
    Value TEXT COLLATE NOCASE
);

CREATE TABLE [DateTime] (
    ClientAdjustment INTEGER DEFAULT 0
);

-- Stock types (DynamicField/Category/SubCategory.StockTypeID; ClsGlobal.EstStockType) and the
-- validation types of DynamicField.ValidationTypeID; fetched in the first Refresh Static Data step.
CREATE TABLE StockType (
    ID INTEGER PRIMARY KEY,
    Name TEXT COLLATE NOCASE
);

CREATE TABLE ValidationType (
    ID INTEGER PRIMARY KEY,
    Description TEXT COLLATE NOCASE
);

CREATE TABLE DynamicFieldSection (
    ID INTEGER PRIMARY KEY,
    Name TEXT COLLATE NOCASE,
    Helptext TEXT COLLATE NOCASE
);

CREATE TABLE DynamicFieldCategory (
    ID INTEGER PRIMARY KEY,
    SectionID INTEGER NOT NULL REFERENCES DynamicFieldSection(ID),
    Category TEXT COLLATE NOCASE,
    StockTypeID INTEGER DEFAULT 0,
    Order_ INTEGER DEFAULT 0
);

CREATE TABLE DynamicFieldSubCategory (
    ID INTEGER PRIMARY KEY,
    CategoryID INTEGER NOT NULL REFERENCES DynamicFieldCategory(ID),
    Name TEXT COLLATE NOCASE,
    ReportName TEXT COLLATE NOCASE,
    Monthly BIT DEFAULT 0,
    StockTypeID INTEGER DEFAULT 0,
    Helptext TEXT COLLATE NOCASE,
    Order_ INTEGER DEFAULT 0
);

-- One row per data field. DataType holds the kind words the grids test for (Currency, Percent,
-- Number, String, Combo, Comb...Locale, StockRec, LocaleSpecific, LocaleOmit, CanOverrideCalc,
-- _4YrMrkt, H2S ...). Calculation/MonthCalculation/Month12Calculation/Month13Calculation are the
-- formulas of the calculation engine; Calculated = the value is calculated (the grid locks it).
CREATE TABLE DynamicField (
    ID INTEGER PRIMARY KEY,
    SubCategoryID INTEGER REFERENCES DynamicFieldSubCategory(ID),
    FieldName TEXT COLLATE NOCASE,
    DynamicFieldOrder_ INTEGER DEFAULT 0,
    DataType TEXT COLLATE NOCASE,
    StockTypeID INTEGER DEFAULT 0,
    LocaleField TEXT COLLATE NOCASE,
    Heading BIT DEFAULT 0,
    Calculated BIT DEFAULT 0,
    Displayed BIT DEFAULT 1,
    ToolTip TEXT COLLATE NOCASE,
    CalculationID INTEGER DEFAULT 0,
    Calculation TEXT COLLATE NOCASE,
    MonthCalculation TEXT COLLATE NOCASE,
    Month12Calculation TEXT COLLATE NOCASE,
    Month13Calculation TEXT COLLATE NOCASE,
    ShowMonthlyPercentages BIT DEFAULT 0,
    ValidationTypeID INTEGER DEFAULT 0,
    HideLeftColumns INTEGER DEFAULT 0,
    HideRightColumns INTEGER DEFAULT 0,
    AllowMonth13Edit BIT DEFAULT 0,
    TaxScalar DOUBLE,
    AreaScalar DOUBLE
);
CREATE INDEX IX_DynamicField_SubCategory ON DynamicField(SubCategoryID, DynamicFieldOrder_);

-- DependancyType / AffectedDependancyType: 'MONTHS', 'MONTH12', 'MONTH13' or '' (standard).
-- DynamicFieldID is the calculated field, AffectedDynamicFieldID a field its formula reads.
CREATE TABLE DynamicFieldDependancy (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    DynamicFieldID INTEGER NOT NULL REFERENCES DynamicField(ID) ON DELETE CASCADE,
    AffectedDynamicFieldID INTEGER NOT NULL REFERENCES DynamicField(ID) ON DELETE CASCADE,
    DependancyType TEXT COLLATE NOCASE DEFAULT '',
    AffectedDependancyType TEXT COLLATE NOCASE DEFAULT ''
);

-- Lookup, default (CalculationID 10), rollover (CalculationID 1378) and stock-rec "drops"
-- (CalculationID = sub-category id) formulas.
CREATE TABLE CalculationDynamicField (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    DynamicFieldID INTEGER NOT NULL,
    CalculationID INTEGER NOT NULL,
    Description TEXT COLLATE NOCASE,
    Sign TEXT COLLATE NOCASE DEFAULT '+',
    Constant TEXT COLLATE NOCASE DEFAULT 'Default',
    Order_ INTEGER DEFAULT 0,
    DynamicFieldID_Operator INTEGER DEFAULT 0
);
CREATE INDEX IX_CalculationDynamicField ON CalculationDynamicField(CalculationID, DynamicFieldID);

-- A locale row holds the constants that formulas and Comb...Locale cells read by column name
-- (ClsGlobal.FetchConstant). Values are text: numbers in the saving format or pipe lists.
CREATE TABLE Locale (
    Name TEXT COLLATE NOCASE PRIMARY KEY,
    Description TEXT COLLATE NOCASE,
    GroupTaxRate DOUBLE,
    OpportunityCostOfCapital DOUBLE,
    PastureMJperKilogramDM TEXT COLLATE NOCASE
);

CREATE TABLE Location (
    Name TEXT COLLATE NOCASE PRIMARY KEY,
    NoHotDays DOUBLE,
    EnergyHot DOUBLE,
    NoColdDays DOUBLE,
    EnergyCold DOUBLE
);

CREATE TABLE PicklistHeader (
    ID INTEGER PRIMARY KEY,
    PicklistName TEXT COLLATE NOCASE NOT NULL
);

CREATE TABLE Picklist (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    PicklistID INTEGER NOT NULL REFERENCES PicklistHeader(ID) ON DELETE CASCADE,
    GroupingID INTEGER NOT NULL,
    PicklistEntry TEXT COLLATE NOCASE,
    PicklistOrder INTEGER DEFAULT 0
);

CREATE TABLE SalarySteps (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    Locale TEXT COLLATE NOCASE NOT NULL,
    Type TEXT COLLATE NOCASE NOT NULL,
    Order_ INTEGER DEFAULT 0,
    Step DOUBLE,
    Scalar DOUBLE,
    Cutoff DOUBLE
);

CREATE TABLE FertiliserProducts (
    ID INTEGER PRIMARY KEY,
    Description TEXT COLLATE NOCASE,
    [Order] INTEGER DEFAULT 0,
    N DOUBLE, P DOUBLE, K DOUBLE, S DOUBLE, Mg DOUBLE, Ca DOUBLE
);

CREATE TABLE LicenseSettings (
    Locale TEXT COLLATE NOCASE PRIMARY KEY,
    Amount TEXT COLLATE NOCASE,
    TaxRate TEXT COLLATE NOCASE,
    TaxDesc TEXT COLLATE NOCASE,
    Taxable BIT DEFAULT 0,
    Currency TEXT COLLATE NOCASE
);

CREATE TABLE GroupType (
    ID INTEGER PRIMARY KEY,
    Description TEXT COLLATE NOCASE
);

CREATE TABLE HelpText (
    Description TEXT COLLATE NOCASE PRIMARY KEY,
    [Help Text] TEXT COLLATE NOCASE
);

CREATE TABLE [Translation] (
    English TEXT COLLATE NOCASE PRIMARY KEY,
    Spanish TEXT COLLATE NOCASE
);

-- Tokens replaced in captions (GetSubstituteTokens, ClsGlobal.SubstituteTokens):
-- CalculationId 2 = other-name data, 3 = stock tokens; the row whose Token is '$' gives the
-- currency symbol.
CREATE TABLE Token (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    Token TEXT COLLATE NOCASE NOT NULL,
    TextToSubstitute TEXT COLLATE NOCASE,
    CalculationId INTEGER DEFAULT 3,
    IsOther2 BIT DEFAULT 0,
    Locale TEXT COLLATE NOCASE DEFAULT 'Default'
);

-- ---------------------------------------------------------------- user data

CREATE TABLE User_ (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    Username TEXT COLLATE NOCASE NOT NULL UNIQUE,
    Fullname TEXT COLLATE NOCASE,
    Email TEXT COLLATE NOCASE,
    Phone TEXT COLLATE NOCASE,
    Password TEXT COLLATE NOCASE,
    Remember BIT DEFAULT 0,
    RememberCard BIT DEFAULT 0,
    CardName TEXT COLLATE NOCASE,
    CardNumber TEXT COLLATE NOCASE,
    CardExpiry TEXT COLLATE NOCASE,
    Modified DATETIME
);

CREATE TABLE User_AcclipseClientMapping (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    UserID INTEGER NOT NULL REFERENCES User_(ID) ON DELETE CASCADE
);

CREATE TABLE Farm (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    UserID INTEGER NOT NULL REFERENCES User_(ID) ON DELETE CASCADE,
    Name TEXT COLLATE NOCASE,
    LocaleID TEXT COLLATE NOCASE,
    LocationID TEXT COLLATE NOCASE,
    Franchise TEXT COLLATE NOCASE,
    Consultant TEXT COLLATE NOCASE,
    LicenseExpiry DATETIME,
    FreeAreaAllowance INTEGER DEFAULT 0,
    FreeAreaYearsUsed INTEGER DEFAULT 0,
    Purchase BIT DEFAULT 0,
    Modified DATETIME,
    AreaDairy DOUBLE DEFAULT 0,
    AreaDairyYoung DOUBLE DEFAULT 0,
    AreaDairyNonEffective DOUBLE DEFAULT 0,
    AreaSheepBeef DOUBLE DEFAULT 0,
    AreaSheepBeefNonEffective DOUBLE DEFAULT 0,
    AreaSheepBeefPercent DOUBLE DEFAULT 0,
    AreaSheepBeefNonEffectivePercent DOUBLE DEFAULT 0,
    AreaSheep DOUBLE DEFAULT 0,
    AreaSheepNonEffective DOUBLE DEFAULT 0,
    AreaBeef DOUBLE DEFAULT 0,
    AreaBeefNonEffective DOUBLE DEFAULT 0,
    AreaOther DOUBLE DEFAULT 0,
    AreaOtherNonEffective DOUBLE DEFAULT 0,
    AreaOther2 DOUBLE DEFAULT 0,
    AreaOther2NonEffective DOUBLE DEFAULT 0,
    AreaCrop DOUBLE DEFAULT 0,
    AreaCropNonEffective DOUBLE DEFAULT 0,
    AreaTotal DOUBLE DEFAULT 0,
    AreaOtherTypeID INTEGER DEFAULT 0,
    AreaOther2TypeID INTEGER DEFAULT 0,
    OtherProd1Meat BIT DEFAULT 0,
    OtherProd1Fibr BIT DEFAULT 0,
    OtherProd1Milk BIT DEFAULT 0,
    OtherProd2Meat BIT DEFAULT 0,
    OtherProd2Fibr BIT DEFAULT 0,
    OtherProd2Milk BIT DEFAULT 0,
    DairyPresent BIT DEFAULT 0,
    SheepBeefPresent BIT DEFAULT 0,
    SheepPresent BIT DEFAULT 0,
    BeefPresent BIT DEFAULT 0,
    OtherPresent BIT DEFAULT 0,
    Other2Present BIT DEFAULT 0,
    CropPresent BIT DEFAULT 0,
    OperatorStatus INTEGER DEFAULT 0
);

CREATE TABLE [Year] (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    FarmID INTEGER NOT NULL REFERENCES Farm(ID) ON DELETE CASCADE,
    Name TEXT COLLATE NOCASE,
    [Year] INTEGER,
    Franchise TEXT COLLATE NOCASE,
    Consultant TEXT COLLATE NOCASE,
    Description TEXT COLLATE NOCASE,
    Actual BIT DEFAULT 0,
    LongAccountsFlag BIT DEFAULT 0,
    Calculate BIT DEFAULT 0,
    Calculated BIT DEFAULT 0,
    IsFreeArea BIT DEFAULT 0,
    UseStockReconciliation BIT DEFAULT 0,
    LockedS1 BIT DEFAULT 0,
    LockedS2 BIT DEFAULT 0,
    LockedS3 BIT DEFAULT 0,
    LockedS4 BIT DEFAULT 0,
    LockedS5 BIT DEFAULT 0,
    PasswordS1 TEXT COLLATE NOCASE,
    PasswordS2 TEXT COLLATE NOCASE,
    Notes1 TEXT COLLATE NOCASE,
    Notes2 TEXT COLLATE NOCASE,
    Notes3 TEXT COLLATE NOCASE,
    Notes4 TEXT COLLATE NOCASE,
    Notes5 TEXT COLLATE NOCASE,
    Notes6 TEXT COLLATE NOCASE,
    Modified DATETIME DEFAULT (datetime('now','localtime')),
    ModifiedS1 DATETIME,
    ModifiedS2 DATETIME,
    LSModified DATETIME DEFAULT '1900-01-01 00:00:00',
    AreaDairy DOUBLE DEFAULT 0,
    AreaDairyYoung DOUBLE DEFAULT 0,
    AreaDairyNonEffective DOUBLE DEFAULT 0,
    AreaSheepBeef DOUBLE DEFAULT 0,
    AreaSheepBeefNonEffective DOUBLE DEFAULT 0,
    AreaSheepBeefPercent DOUBLE DEFAULT 0,
    AreaSheepBeefNonEffectivePercent DOUBLE DEFAULT 0,
    AreaSheep DOUBLE DEFAULT 0,
    AreaSheepNonEffective DOUBLE DEFAULT 0,
    AreaBeef DOUBLE DEFAULT 0,
    AreaBeefNonEffective DOUBLE DEFAULT 0,
    AreaOther DOUBLE DEFAULT 0,
    AreaOtherNonEffective DOUBLE DEFAULT 0,
    AreaOther2 DOUBLE DEFAULT 0,
    AreaOther2NonEffective DOUBLE DEFAULT 0,
    AreaCrop DOUBLE DEFAULT 0,
    AreaCropNonEffective DOUBLE DEFAULT 0,
    AreaTotal DOUBLE DEFAULT 0,
    AreaOtherTypeID INTEGER DEFAULT 0,
    AreaOther2TypeID INTEGER DEFAULT 0,
    OtherProd1Meat BIT DEFAULT 0,
    OtherProd1Fibr BIT DEFAULT 0,
    OtherProd1Milk BIT DEFAULT 0,
    OtherProd2Meat BIT DEFAULT 0,
    OtherProd2Fibr BIT DEFAULT 0,
    OtherProd2Milk BIT DEFAULT 0,
    DairyPresent BIT DEFAULT 0,
    SheepBeefPresent BIT DEFAULT 0,
    SheepPresent BIT DEFAULT 0,
    BeefPresent BIT DEFAULT 0,
    OtherPresent BIT DEFAULT 0,
    Other2Present BIT DEFAULT 0,
    CropPresent BIT DEFAULT 0,
    OperatorStatus INTEGER DEFAULT 0
);

CREATE TABLE Group_ (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    FullName TEXT COLLATE NOCASE NOT NULL,
    Password TEXT COLLATE NOCASE,
    Remember BIT DEFAULT 0,
    GroupTypeID INTEGER REFERENCES GroupType(ID),
    Modified DATETIME
);

CREATE TABLE FarmGroup (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    FarmID INTEGER NOT NULL REFERENCES Farm(ID) ON DELETE CASCADE,
    GroupID INTEGER NOT NULL REFERENCES Group_(ID) ON DELETE CASCADE,
    FarmOK BIT DEFAULT 0,
    GroupOK BIT DEFAULT 0,
    UserGetsReports BIT DEFAULT 0,
    Modified DATETIME
);

-- Values are text: invariant numbers, "True"/"False" or names. (YearID, DynamicFieldID) is not
-- unique on purpose: duplicates are removed by qryDeleteDuplicatesInDFY / [Select Dups].
CREATE TABLE DynamicFieldYear (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    YearID INTEGER NOT NULL REFERENCES [Year](ID) ON DELETE CASCADE,
    DynamicFieldID INTEGER NOT NULL,
    Value TEXT COLLATE NOCASE,
    Modified DATETIME
);
CREATE INDEX IX_DynamicFieldYear ON DynamicFieldYear(YearID, DynamicFieldID);

CREATE TABLE DynamicFieldYearMonth (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    DynamicFieldYearID INTEGER NOT NULL REFERENCES DynamicFieldYear(ID) ON DELETE CASCADE,
    Month1 DOUBLE, Month2 DOUBLE, Month3 DOUBLE, Month4 DOUBLE, Month5 DOUBLE, Month6 DOUBLE,
    Month7 DOUBLE, Month8 DOUBLE, Month9 DOUBLE, Month10 DOUBLE, Month11 DOUBLE, Month12 DOUBLE,
    Month13 DOUBLE,
    Modified DATETIME
);
CREATE INDEX IX_DynamicFieldYearMonth ON DynamicFieldYearMonth(DynamicFieldYearID);

CREATE TABLE DynamicFieldCategoryYear (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    YearID INTEGER NOT NULL REFERENCES [Year](ID) ON DELETE CASCADE,
    CategoryID INTEGER NOT NULL,
    Finished BIT DEFAULT 0,
    Enabled BIT DEFAULT 1,
    Modified DATETIME
);

CREATE TABLE DynamicFieldSubCategoryYear (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    YearID INTEGER NOT NULL REFERENCES [Year](ID) ON DELETE CASCADE,
    SubCategoryID INTEGER NOT NULL,
    Finished BIT DEFAULT 0,
    Modified DATETIME
);

CREATE TABLE YearComparisonYears (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    SourceYearID INTEGER NOT NULL REFERENCES [Year](ID) ON DELETE CASCADE,
    SelectionYearID INTEGER NOT NULL REFERENCES [Year](ID) ON DELETE CASCADE,
    Order_ INTEGER DEFAULT 0
);

-- ---------------------------------------------------------------- import and sync staging
-- The spreadsheet import (FrmImport) replaces ImportDynamicFieldsTable with the sheet
-- "ImportDynamicFieldsQry$"; its columns are those of the ImportDynamicFieldsQry view.
CREATE TABLE ImportDynamicFieldsTable (
    DynamicFieldID INTEGER,
    Section TEXT COLLATE NOCASE,
    Category TEXT COLLATE NOCASE,
    SubCategory TEXT COLLATE NOCASE,
    FieldName TEXT COLLATE NOCASE,
    Value TEXT COLLATE NOCASE
);

CREATE TABLE ImportedYearByBrisaLinCode (
    YearID INTEGER,
    ServerYearID INTEGER
);

-- Synchronisation staging tables: the columns of their base tables, no keys or cascades.

CREATE TABLE User_Temp (
    ID INTEGER,
    Username TEXT COLLATE NOCASE,
    Fullname TEXT COLLATE NOCASE,
    Email TEXT COLLATE NOCASE,
    Phone TEXT COLLATE NOCASE,
    Password TEXT COLLATE NOCASE,
    Remember BIT DEFAULT 0,
    RememberCard BIT DEFAULT 0,
    CardName TEXT COLLATE NOCASE,
    CardNumber TEXT COLLATE NOCASE,
    CardExpiry TEXT COLLATE NOCASE,
    Modified DATETIME
);

CREATE TABLE Farm_Temp (
    ID INTEGER,
    UserID INTEGER,
    Name TEXT COLLATE NOCASE,
    LocaleID TEXT COLLATE NOCASE,
    LocationID TEXT COLLATE NOCASE,
    Franchise TEXT COLLATE NOCASE,
    Consultant TEXT COLLATE NOCASE,
    LicenseExpiry DATETIME,
    FreeAreaAllowance INTEGER DEFAULT 0,
    FreeAreaYearsUsed INTEGER DEFAULT 0,
    Purchase BIT DEFAULT 0,
    Modified DATETIME,
    AreaDairy DOUBLE DEFAULT 0,
    AreaDairyYoung DOUBLE DEFAULT 0,
    AreaDairyNonEffective DOUBLE DEFAULT 0,
    AreaSheepBeef DOUBLE DEFAULT 0,
    AreaSheepBeefNonEffective DOUBLE DEFAULT 0,
    AreaSheepBeefPercent DOUBLE DEFAULT 0,
    AreaSheepBeefNonEffectivePercent DOUBLE DEFAULT 0,
    AreaSheep DOUBLE DEFAULT 0,
    AreaSheepNonEffective DOUBLE DEFAULT 0,
    AreaBeef DOUBLE DEFAULT 0,
    AreaBeefNonEffective DOUBLE DEFAULT 0,
    AreaOther DOUBLE DEFAULT 0,
    AreaOtherNonEffective DOUBLE DEFAULT 0,
    AreaOther2 DOUBLE DEFAULT 0,
    AreaOther2NonEffective DOUBLE DEFAULT 0,
    AreaCrop DOUBLE DEFAULT 0,
    AreaCropNonEffective DOUBLE DEFAULT 0,
    AreaTotal DOUBLE DEFAULT 0,
    AreaOtherTypeID INTEGER DEFAULT 0,
    AreaOther2TypeID INTEGER DEFAULT 0,
    OtherProd1Meat BIT DEFAULT 0,
    OtherProd1Fibr BIT DEFAULT 0,
    OtherProd1Milk BIT DEFAULT 0,
    OtherProd2Meat BIT DEFAULT 0,
    OtherProd2Fibr BIT DEFAULT 0,
    OtherProd2Milk BIT DEFAULT 0,
    DairyPresent BIT DEFAULT 0,
    SheepBeefPresent BIT DEFAULT 0,
    SheepPresent BIT DEFAULT 0,
    BeefPresent BIT DEFAULT 0,
    OtherPresent BIT DEFAULT 0,
    Other2Present BIT DEFAULT 0,
    CropPresent BIT DEFAULT 0,
    OperatorStatus INTEGER DEFAULT 0
);

CREATE TABLE Group_Temp (
    ID INTEGER,
    FullName TEXT COLLATE NOCASE,
    Password TEXT COLLATE NOCASE,
    Remember BIT DEFAULT 0,
    GroupTypeID INTEGER,
    Modified DATETIME
);

CREATE TABLE FarmGroup_Temp (
    ID INTEGER,
    FarmID INTEGER,
    GroupID INTEGER,
    FarmOK BIT DEFAULT 0,
    GroupOK BIT DEFAULT 0,
    UserGetsReports BIT DEFAULT 0,
    Modified DATETIME
);

CREATE TABLE Year_Temp (
    ID INTEGER,
    FarmID INTEGER,
    Name TEXT COLLATE NOCASE,
    [Year] INTEGER,
    Franchise TEXT COLLATE NOCASE,
    Consultant TEXT COLLATE NOCASE,
    Description TEXT COLLATE NOCASE,
    Actual BIT DEFAULT 0,
    LongAccountsFlag BIT DEFAULT 0,
    Calculate BIT DEFAULT 0,
    Calculated BIT DEFAULT 0,
    IsFreeArea BIT DEFAULT 0,
    UseStockReconciliation BIT DEFAULT 0,
    LockedS1 BIT DEFAULT 0,
    LockedS2 BIT DEFAULT 0,
    LockedS3 BIT DEFAULT 0,
    LockedS4 BIT DEFAULT 0,
    LockedS5 BIT DEFAULT 0,
    PasswordS1 TEXT COLLATE NOCASE,
    PasswordS2 TEXT COLLATE NOCASE,
    Notes1 TEXT COLLATE NOCASE,
    Notes2 TEXT COLLATE NOCASE,
    Notes3 TEXT COLLATE NOCASE,
    Notes4 TEXT COLLATE NOCASE,
    Notes5 TEXT COLLATE NOCASE,
    Notes6 TEXT COLLATE NOCASE,
    Modified DATETIME DEFAULT (datetime('now','localtime')),
    ModifiedS1 DATETIME,
    ModifiedS2 DATETIME,
    LSModified DATETIME DEFAULT '1900-01-01 00:00:00',
    AreaDairy DOUBLE DEFAULT 0,
    AreaDairyYoung DOUBLE DEFAULT 0,
    AreaDairyNonEffective DOUBLE DEFAULT 0,
    AreaSheepBeef DOUBLE DEFAULT 0,
    AreaSheepBeefNonEffective DOUBLE DEFAULT 0,
    AreaSheepBeefPercent DOUBLE DEFAULT 0,
    AreaSheepBeefNonEffectivePercent DOUBLE DEFAULT 0,
    AreaSheep DOUBLE DEFAULT 0,
    AreaSheepNonEffective DOUBLE DEFAULT 0,
    AreaBeef DOUBLE DEFAULT 0,
    AreaBeefNonEffective DOUBLE DEFAULT 0,
    AreaOther DOUBLE DEFAULT 0,
    AreaOtherNonEffective DOUBLE DEFAULT 0,
    AreaOther2 DOUBLE DEFAULT 0,
    AreaOther2NonEffective DOUBLE DEFAULT 0,
    AreaCrop DOUBLE DEFAULT 0,
    AreaCropNonEffective DOUBLE DEFAULT 0,
    AreaTotal DOUBLE DEFAULT 0,
    AreaOtherTypeID INTEGER DEFAULT 0,
    AreaOther2TypeID INTEGER DEFAULT 0,
    OtherProd1Meat BIT DEFAULT 0,
    OtherProd1Fibr BIT DEFAULT 0,
    OtherProd1Milk BIT DEFAULT 0,
    OtherProd2Meat BIT DEFAULT 0,
    OtherProd2Fibr BIT DEFAULT 0,
    OtherProd2Milk BIT DEFAULT 0,
    DairyPresent BIT DEFAULT 0,
    SheepBeefPresent BIT DEFAULT 0,
    SheepPresent BIT DEFAULT 0,
    BeefPresent BIT DEFAULT 0,
    OtherPresent BIT DEFAULT 0,
    Other2Present BIT DEFAULT 0,
    CropPresent BIT DEFAULT 0,
    OperatorStatus INTEGER DEFAULT 0
);

CREATE TABLE Year2_Temp (
    ID INTEGER,
    FarmID INTEGER,
    Name TEXT COLLATE NOCASE,
    [Year] INTEGER,
    Franchise TEXT COLLATE NOCASE,
    Consultant TEXT COLLATE NOCASE,
    Description TEXT COLLATE NOCASE,
    Actual BIT DEFAULT 0,
    LongAccountsFlag BIT DEFAULT 0,
    Calculate BIT DEFAULT 0,
    Calculated BIT DEFAULT 0,
    IsFreeArea BIT DEFAULT 0,
    UseStockReconciliation BIT DEFAULT 0,
    LockedS1 BIT DEFAULT 0,
    LockedS2 BIT DEFAULT 0,
    LockedS3 BIT DEFAULT 0,
    LockedS4 BIT DEFAULT 0,
    LockedS5 BIT DEFAULT 0,
    PasswordS1 TEXT COLLATE NOCASE,
    PasswordS2 TEXT COLLATE NOCASE,
    Notes1 TEXT COLLATE NOCASE,
    Notes2 TEXT COLLATE NOCASE,
    Notes3 TEXT COLLATE NOCASE,
    Notes4 TEXT COLLATE NOCASE,
    Notes5 TEXT COLLATE NOCASE,
    Notes6 TEXT COLLATE NOCASE,
    Modified DATETIME DEFAULT (datetime('now','localtime')),
    ModifiedS1 DATETIME,
    ModifiedS2 DATETIME,
    LSModified DATETIME DEFAULT '1900-01-01 00:00:00',
    AreaDairy DOUBLE DEFAULT 0,
    AreaDairyYoung DOUBLE DEFAULT 0,
    AreaDairyNonEffective DOUBLE DEFAULT 0,
    AreaSheepBeef DOUBLE DEFAULT 0,
    AreaSheepBeefNonEffective DOUBLE DEFAULT 0,
    AreaSheepBeefPercent DOUBLE DEFAULT 0,
    AreaSheepBeefNonEffectivePercent DOUBLE DEFAULT 0,
    AreaSheep DOUBLE DEFAULT 0,
    AreaSheepNonEffective DOUBLE DEFAULT 0,
    AreaBeef DOUBLE DEFAULT 0,
    AreaBeefNonEffective DOUBLE DEFAULT 0,
    AreaOther DOUBLE DEFAULT 0,
    AreaOtherNonEffective DOUBLE DEFAULT 0,
    AreaOther2 DOUBLE DEFAULT 0,
    AreaOther2NonEffective DOUBLE DEFAULT 0,
    AreaCrop DOUBLE DEFAULT 0,
    AreaCropNonEffective DOUBLE DEFAULT 0,
    AreaTotal DOUBLE DEFAULT 0,
    AreaOtherTypeID INTEGER DEFAULT 0,
    AreaOther2TypeID INTEGER DEFAULT 0,
    OtherProd1Meat BIT DEFAULT 0,
    OtherProd1Fibr BIT DEFAULT 0,
    OtherProd1Milk BIT DEFAULT 0,
    OtherProd2Meat BIT DEFAULT 0,
    OtherProd2Fibr BIT DEFAULT 0,
    OtherProd2Milk BIT DEFAULT 0,
    DairyPresent BIT DEFAULT 0,
    SheepBeefPresent BIT DEFAULT 0,
    SheepPresent BIT DEFAULT 0,
    BeefPresent BIT DEFAULT 0,
    OtherPresent BIT DEFAULT 0,
    Other2Present BIT DEFAULT 0,
    CropPresent BIT DEFAULT 0,
    OperatorStatus INTEGER DEFAULT 0
);

CREATE TABLE DynamicFieldYear_Temp (
    ID INTEGER,
    YearID INTEGER,
    DynamicFieldID INTEGER,
    Value TEXT COLLATE NOCASE,
    Modified DATETIME
);

CREATE TABLE DynamicFieldCategoryYear_Temp (
    ID INTEGER,
    YearID INTEGER,
    CategoryID INTEGER,
    Finished BIT DEFAULT 0,
    Enabled BIT DEFAULT 1,
    Modified DATETIME
);

CREATE TABLE DynamicFieldSubCategoryYear_Temp (
    ID INTEGER,
    YearID INTEGER,
    SubCategoryID INTEGER,
    Finished BIT DEFAULT 0,
    Modified DATETIME
);

CREATE TABLE DynamicFieldYearMonth_Temp (
    ID INTEGER,
    DynamicFieldYearID INTEGER,
    Month1 DOUBLE, Month2 DOUBLE, Month3 DOUBLE, Month4 DOUBLE, Month5 DOUBLE, Month6 DOUBLE,
    Month7 DOUBLE, Month8 DOUBLE, Month9 DOUBLE, Month10 DOUBLE, Month11 DOUBLE, Month12 DOUBLE,
    Month13 DOUBLE,
    Modified DATETIME
);
