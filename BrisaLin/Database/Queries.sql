-- BrisaLin saved queries, in the form the ADODB replacement (stubs/ADODB) runs them:
--  * parameterless SELECT queries are VIEWs of that name;
--  * action queries and parameterised queries are rows of SavedQueries, bodies in SQLite dialect
--    with `?` parameters in the positional order the callers pass them (a body may hold several
--    statements separated by `;`). Bodies whose parameters are needed in another order than they
--    would appear in the text read them once, in caller order, from a `WITH p(...) AS (SELECT ?, ...)`.
-- Yes/No parameters arrive as 1/0 (or -1) and are compared with `<> 0`. Computed Yes/No columns are
-- written CAST(... AS BOOLEAN) so that the replacement returns them as Boolean.
-- Load after Schema.sql.

CREATE TABLE SavedQueries (
    Name TEXT COLLATE NOCASE PRIMARY KEY,
    SqlText TEXT NOT NULL
);

-- ================================================================= VIEWs (no parameters)

-- All calculation dependencies (ClsGlobal.LoadStaticData -> BuildDynamicFieldDataStructures).
CREATE VIEW DynamicFieldDependancy_Get AS
SELECT DynamicFieldID, AffectedDynamicFieldID, DependancyType, AffectedDependancyType
FROM DynamicFieldDependancy
ORDER BY AffectedDynamicFieldID, DynamicFieldID;

-- Month rows with the year of their DynamicFieldYear row (ClsGlobal.LoadDynamicFieldYearValues).
CREATE VIEW DynamicFieldYEAR_MONTH_GETValuesBYYEAR AS
SELECT m.ID AS ID, d.YearID AS YearID
FROM DynamicFieldYearMonth m INNER JOIN DynamicFieldYear d ON d.ID = m.DynamicFieldYearID;

-- The Year row with its licence values (FrmYear, YearControl, FrmYearAdd; updatable on Year).
CREATE VIEW Year_WithLicenseType AS
SELECT [Year].*,
    (SELECT d.Value FROM DynamicFieldYear d WHERE d.YearID = [Year].ID AND d.DynamicFieldID = 11352 ORDER BY d.ID LIMIT 1) AS LicenseType,
    (SELECT d.Value FROM DynamicFieldYear d WHERE d.YearID = [Year].ID AND d.DynamicFieldID = 11353 ORDER BY d.ID LIMIT 1) AS OriginalLicenseType,
    (SELECT d.Value FROM DynamicFieldYear d WHERE d.YearID = [Year].ID AND d.DynamicFieldID = 11355 ORDER BY d.ID LIMIT 1) AS HasCombined4YearMarket,
    (SELECT d.Value FROM DynamicFieldYear d WHERE d.YearID = [Year].ID AND d.DynamicFieldID = 22 ORDER BY d.ID LIMIT 1) AS CurrencyConversionRate
FROM [Year];

-- The year list (FrmYears; columns taken by name).
CREATE VIEW Years_get AS
SELECT [Year].ID AS ID, Farm.Name AS FarmName, User_.Fullname AS Fullname, [Year].Name AS YearName,
    [Year].[Year] AS [Year], CASE WHEN [Year].Actual <> 0 THEN 'Actual' ELSE 'Budget' END AS ActualBudget,
    [Year].Modified AS Modified, [Year].LSModified AS LSModified, User_.Password AS Password,
    User_.Remember AS Remember, User_.Username AS Username
FROM ([Year] INNER JOIN Farm ON Farm.ID = [Year].FarmID) INNER JOIN User_ ON User_.ID = Farm.UserID
ORDER BY Farm.Name, [Year].[Year], [Year].Name;

-- Farms offered for synchronisation, grouped by login (FrmFarmsSynchronise).
CREATE VIEW FarmsAvailableForSynch AS
SELECT Farm.ID AS ID, Farm.Name AS Name, User_.Username AS LoginName, Farm.Purchase AS Purchase
FROM Farm INNER JOIN User_ ON User_.ID = Farm.UserID
ORDER BY User_.Username, Farm.Name;

-- Years changed since their last synchronisation (FrmYearsSynchronise, normal mode).
CREATE VIEW YearsAvailableForSynch AS
SELECT [Year].ID AS ID, [Year].Name AS Name, Farm.Name AS FarmName, User_.Fullname AS Fullname,
    [Year].IsFreeArea AS IsFreeArea, [Year].Calculate AS Calculate
FROM ([Year] INNER JOIN Farm ON Farm.ID = [Year].FarmID) INNER JOIN User_ ON User_.ID = Farm.UserID
WHERE [Year].LSModified IS NULL OR [Year].Modified IS NULL OR [Year].Modified > [Year].LSModified
ORDER BY Farm.Name, [Year].Name;

-- Every year (FrmYearsSynchronise, benchmark mode).
CREATE VIEW AvailableYears AS
SELECT [Year].ID AS ID, [Year].Name AS Name, Farm.Name AS FarmName, User_.Fullname AS Fullname,
    [Year].IsFreeArea AS IsFreeArea, [Year].Calculate AS Calculate
FROM ([Year] INNER JOIN Farm ON Farm.ID = [Year].FarmID) INNER JOIN User_ ON User_.ID = Farm.UserID
ORDER BY Farm.Name, [Year].Name;

-- Farms with their owner's Remember flag (FrmFarmGroup; rows deleted through it delete the Farm).
CREATE VIEW Farms_Get AS
SELECT Farm.ID AS ID, Farm.Name AS Name, User_.Remember AS Remember, User_.Password AS Password
FROM Farm INNER JOIN User_ ON User_.ID = Farm.UserID;

-- Farms holding a year licensed as an annual report or a physical upgrade (YearControl farm list).
CREATE VIEW qryFarmsLicensedWithAROrUTP AS
SELECT DISTINCT [Year].FarmID AS FarmID
FROM [Year] INNER JOIN DynamicFieldYear d ON d.YearID = [Year].ID AND d.DynamicFieldID = 11352
WHERE d.Value IN ('ANNUAL REPORT', 'PHYSICAL UPGRADE');

-- Newest year id (YearControl copy/rollover).
CREATE VIEW Year_MaxID AS
SELECT MAX(ID) AS MaxID FROM [Year];

-- Template of the spreadsheet import (FrmGenerateImport): one row per data entry field, the last
-- column (Value) is the one the user fills in.
CREATE VIEW ImportDynamicFieldsQry AS
SELECT df.ID AS DynamicFieldID, s.Name AS Section, c.Category AS Category, sc.Name AS SubCategory,
    df.FieldName AS FieldName, '' AS Value
FROM ((DynamicField df INNER JOIN DynamicFieldSubCategory sc ON sc.ID = df.SubCategoryID)
    INNER JOIN DynamicFieldCategory c ON c.ID = sc.CategoryID)
    INNER JOIN DynamicFieldSection s ON s.ID = c.SectionID
WHERE df.Heading = 0 AND df.Calculated = 0
ORDER BY s.ID, c.Order_, c.ID, sc.Order_, sc.ID, df.DynamicFieldOrder_, df.ID;

-- ================================================================= start-up and static data

INSERT INTO SavedQueries (Name, SqlText) VALUES
-- Keeps the first DynamicFieldYear row of each (YearID, DynamicFieldID); month rows of the others
-- go with them (cascade).
('qryDeleteDuplicatesInDFY',
'DELETE FROM DynamicFieldYear WHERE ID NOT IN (SELECT MIN(ID) FROM DynamicFieldYear GROUP BY YearID, DynamicFieldID)'),

-- Month rows that hold nothing, or whose DynamicFieldYear row is gone.
('qryDeleteBlankDFYMonths',
'DELETE FROM DynamicFieldYearMonth WHERE DynamicFieldYearID NOT IN (SELECT ID FROM DynamicFieldYear);
DELETE FROM DynamicFieldYearMonth WHERE IFNULL(Month1,0) = 0 AND IFNULL(Month2,0) = 0 AND IFNULL(Month3,0) = 0
 AND IFNULL(Month4,0) = 0 AND IFNULL(Month5,0) = 0 AND IFNULL(Month6,0) = 0 AND IFNULL(Month7,0) = 0
 AND IFNULL(Month8,0) = 0 AND IFNULL(Month9,0) = 0 AND IFNULL(Month10,0) = 0 AND IFNULL(Month11,0) = 0
 AND IFNULL(Month12,0) = 0 AND IFNULL(Month13,0) = 0'),

-- (YearID) -> DynamicFieldID of every field stored more than once for the year.
('Select Dups',
'SELECT DynamicFieldID FROM DynamicFieldYear WHERE YearID = ? GROUP BY DynamicFieldID HAVING COUNT(*) > 1 ORDER BY DynamicFieldID'),

-- (LocaleName) -> the locale row; "Locale.Name" is the name ClsGlobal.FetchConstant checks.
('Locale_Get',
'SELECT Locale.Name AS [Locale.Name], Locale.* FROM Locale WHERE Locale.Name = ?'),

-- (LocaleID, OtherName, Other2Name) -> Token, TextToSubstitute, CalculationId, IsOther2, Locale:
-- the locale''s and the default tokens, and the stock tokens of the two other-stock names.
('GetSubstituteTokens',
'SELECT Token, TextToSubstitute, CalculationId, IsOther2, Locale FROM Token
 WHERE Locale = ? OR Locale = ''Default'' OR (CalculationId = 3 AND IsOther2 = 0 AND Locale = ?)
 OR (CalculationId = 3 AND IsOther2 <> 0 AND Locale = ?)
 ORDER BY CalculationId, ID'),

-- ================================================================= year screens

-- (Dairy, Sheep, Beef, Other, Other2, Crop presence, YearID, Not LongAccountsFlag, HideBreedType2)
-- -> every field of the stock types present, with the year's value(s), in grid order.
-- Fields whose DataType holds "LongAcc" show only for long-accounts years; "H2S" (second breed)
-- fields are dropped when HideBreedType2 is set.
('DynamicFieldNames_GetFast',
'WITH p(Dairy, Sheep, Beef, Other, Other2, Crop, YearID, NotLongAccounts, HideBreedType2) AS (SELECT ?, ?, ?, ?, ?, ?, ?, ?, ?)
SELECT df.SubCategoryID AS SubcategoryID, sc.CategoryID AS CategoryID, df.Displayed AS Displayed,
    df.ID AS DynamicFieldID, df.DynamicFieldOrder_ AS DynamicFieldOrder_, df.FieldName AS FieldName,
    df.DataType AS DataType, df.StockTypeID AS StockTypeID, df.LocaleField AS LocaleField,
    df.Heading AS Heading, df.Calculated AS Calculated, d.Value AS Value, df.ToolTip AS ToolTip,
    df.CalculationID AS CalculationID, df.Calculation AS Calculation, df.MonthCalculation AS MonthCalculation,
    df.Month12Calculation AS Month12Calculation, df.Month13Calculation AS Month13Calculation,
    df.ShowMonthlyPercentages AS ShowMonthlyPercentages, df.ValidationTypeID AS ValidationTypeID,
    df.HideLeftColumns AS HideLeftColumns, df.HideRightColumns AS HideRightColumns,
    df.AllowMonth13Edit AS AllowMonth13Edit, CAST(CASE WHEN d.ID IS NULL THEN 0 ELSE 1 END AS BOOLEAN) AS Stored
FROM p, (DynamicField df INNER JOIN DynamicFieldSubCategory sc ON sc.ID = df.SubCategoryID)
    LEFT JOIN DynamicFieldYear d ON d.DynamicFieldID = df.ID AND d.YearID = p.YearID
WHERE (df.StockTypeID NOT IN (1, 2, 3, 4, 6, 7)
    OR (df.StockTypeID = 1 AND p.Dairy <> 0) OR (df.StockTypeID = 2 AND p.Sheep <> 0)
    OR (df.StockTypeID = 3 AND p.Beef <> 0) OR (df.StockTypeID = 4 AND p.Other <> 0)
    OR (df.StockTypeID = 6 AND p.Other2 <> 0) OR (df.StockTypeID = 7 AND p.Crop <> 0))
  AND (IFNULL(df.DataType, '''') NOT LIKE ''%LongAcc%'' OR p.NotLongAccounts = 0)
  AND (IFNULL(df.DataType, '''') NOT LIKE ''%H2S%'' OR p.HideBreedType2 = 0)
ORDER BY df.SubCategoryID, df.DynamicFieldOrder_, df.ID, d.ID'),

-- (Section 1-6, Dairy, Sheep, Beef, Other, Other2, Crop, UseStockReconciliation) -> the top tabs:
-- ID, Category, StockTypeID. Category 100 (stock reconciliation) only with UseStockReconciliation.
('DynamicCategory_Get',
'WITH p(SectionID, Dairy, Sheep, Beef, Other, Other2, Crop, UseStockRec) AS (SELECT ?, ?, ?, ?, ?, ?, ?, ?)
SELECT c.ID AS ID, c.Category AS Category, c.StockTypeID AS StockTypeID
FROM DynamicFieldCategory c, p
WHERE c.SectionID = p.SectionID
  AND (c.StockTypeID NOT IN (1, 2, 3, 4, 6, 7)
    OR (c.StockTypeID = 1 AND p.Dairy <> 0) OR (c.StockTypeID = 2 AND p.Sheep <> 0)
    OR (c.StockTypeID = 3 AND p.Beef <> 0) OR (c.StockTypeID = 4 AND p.Other <> 0)
    OR (c.StockTypeID = 6 AND p.Other2 <> 0) OR (c.StockTypeID = 7 AND p.Crop <> 0))
  AND (c.ID <> 100 OR p.UseStockRec <> 0)
ORDER BY c.Order_, c.ID'),

-- (CategoryID, Dairy, Sheep, Beef, Other, Other2, Crop, YearID, UseStockReconciliation) -> the side
-- tabs: ID, Name, StockTypeID, Finished.
('DynamicFieldSubCategoryYear_GetFast',
'WITH p(CategoryID, Dairy, Sheep, Beef, Other, Other2, Crop, YearID, UseStockRec) AS (SELECT ?, ?, ?, ?, ?, ?, ?, ?, ?)
SELECT sc.ID AS ID, sc.Name AS Name, sc.StockTypeID AS StockTypeID,
    CAST(IFNULL((SELECT MAX(y.Finished) FROM DynamicFieldSubCategoryYear y WHERE y.SubCategoryID = sc.ID AND y.YearID = p.YearID), 0) AS BOOLEAN) AS Finished
FROM DynamicFieldSubCategory sc, p
WHERE sc.CategoryID = p.CategoryID
  AND (sc.StockTypeID NOT IN (1, 2, 3, 4, 6, 7)
    OR (sc.StockTypeID = 1 AND p.Dairy <> 0) OR (sc.StockTypeID = 2 AND p.Sheep <> 0)
    OR (sc.StockTypeID = 3 AND p.Beef <> 0) OR (sc.StockTypeID = 4 AND p.Other <> 0)
    OR (sc.StockTypeID = 6 AND p.Other2 <> 0) OR (sc.StockTypeID = 7 AND p.Crop <> 0))
  AND (sc.CategoryID <> 100 OR p.UseStockRec <> 0)
ORDER BY sc.Order_, sc.ID'),

-- (YearID, SubCategoryID) -> Count
('DynamicFieldSubCategoryYear_Count',
'SELECT COUNT(*) AS [Count] FROM DynamicFieldSubCategoryYear WHERE YearID = ? AND SubCategoryID = ?'),

-- (YearID, SubCategoryID, Finished, Modified)
('DynamicFieldSubCategoryYear_Insert',
'INSERT INTO DynamicFieldSubCategoryYear (YearID, SubCategoryID, Finished, Modified) VALUES (?, ?, ?, ?)'),

-- (YearID, SubCategoryID, Finished, Modified)
('DynamicFieldSubCategoryYear_Update',
'WITH p(YearID, SubCategoryID, Finished, Modified) AS (SELECT ?, ?, ?, ?)
UPDATE DynamicFieldSubCategoryYear SET Finished = (SELECT CASE WHEN Finished <> 0 THEN 1 ELSE 0 END FROM p), Modified = (SELECT Modified FROM p)
WHERE YearID = (SELECT YearID FROM p) AND SubCategoryID = (SELECT SubCategoryID FROM p)'),

-- (YearID, CategoryID, Dairy, Sheep, Beef, Other, Other2, Crop) -> AllFinished: every side tab of
-- the category that the year shows is finished.
('DynamicFieldSubCategoryYear_Finished',
'WITH p(YearID, CategoryID, Dairy, Sheep, Beef, Other, Other2, Crop) AS (SELECT ?, ?, ?, ?, ?, ?, ?, ?)
SELECT CAST(CASE WHEN COUNT(*) > 0 AND SUM(CASE WHEN IFNULL((SELECT MAX(y.Finished) FROM DynamicFieldSubCategoryYear y
        WHERE y.SubCategoryID = sc.ID AND y.YearID = p.YearID), 0) <> 0 THEN 0 ELSE 1 END) = 0 THEN 1 ELSE 0 END AS BOOLEAN) AS AllFinished
FROM DynamicFieldSubCategory sc, p
WHERE sc.CategoryID = p.CategoryID
  AND (sc.StockTypeID NOT IN (1, 2, 3, 4, 6, 7)
    OR (sc.StockTypeID = 1 AND p.Dairy <> 0) OR (sc.StockTypeID = 2 AND p.Sheep <> 0)
    OR (sc.StockTypeID = 3 AND p.Beef <> 0) OR (sc.StockTypeID = 4 AND p.Other <> 0)
    OR (sc.StockTypeID = 6 AND p.Other2 <> 0) OR (sc.StockTypeID = 7 AND p.Crop <> 0))'),

-- (YearID, CategoryID) -> Count
('DynamicFieldCategoryYear_Count',
'SELECT COUNT(*) AS [Count] FROM DynamicFieldCategoryYear WHERE YearID = ? AND CategoryID = ?'),

-- (YearID, CategoryID, Finished, Enabled, Modified)
('DynamicFieldCategoryYear_Insert',
'INSERT INTO DynamicFieldCategoryYear (YearID, CategoryID, Finished, Enabled, Modified) VALUES (?, ?, ?, ?, ?)'),

-- (YearID, CategoryID, Finished, Enabled, Modified)
('DynamicFieldCategoryYear_Update',
'WITH p(YearID, CategoryID, Finished, Enabled, Modified) AS (SELECT ?, ?, ?, ?, ?)
UPDATE DynamicFieldCategoryYear SET Finished = (SELECT CASE WHEN Finished <> 0 THEN 1 ELSE 0 END FROM p),
    Enabled = (SELECT CASE WHEN Enabled <> 0 THEN 1 ELSE 0 END FROM p), Modified = (SELECT Modified FROM p)
WHERE YearID = (SELECT YearID FROM p) AND CategoryID = (SELECT CategoryID FROM p)'),

-- (YearID, CategoryID) -> Finished
('DynamicFieldCategoryYear_Get',
'SELECT Finished, Enabled FROM DynamicFieldCategoryYear WHERE YearID = ? AND CategoryID = ? ORDER BY ID'),

-- (YearID) -> SelectionYearID, Name: the comparison years in their chosen order.
('ComparisonYears_Get',
'SELECT c.SelectionYearID AS SelectionYearID, [Year].Name AS Name
 FROM YearComparisonYears c INNER JOIN [Year] ON [Year].ID = c.SelectionYearID
 WHERE c.SourceYearID = ? ORDER BY c.Order_, c.ID'),

-- (YearID) -> every other year: ID, Year (name), Farm, Farmer/Client, Password, Remember, Username,
-- Order_, Checked (already a comparison year of YearID).
('YearComparisonYear_Checked',
'WITH p(YearID) AS (SELECT ?)
SELECT [Year].ID AS ID, [Year].Name AS YearName, Farm.Name AS FarmName, User_.Fullname AS Fullname,
    User_.Password AS Password, User_.Remember AS Remember, User_.Username AS Username,
    IFNULL(c.Order_, 0) AS Order_, CAST(CASE WHEN c.ID IS NULL THEN 0 ELSE 1 END AS BOOLEAN) AS Checked
FROM p, (([Year] INNER JOIN Farm ON Farm.ID = [Year].FarmID) INNER JOIN User_ ON User_.ID = Farm.UserID)
    LEFT JOIN YearComparisonYears c ON c.SelectionYearID = [Year].ID AND c.SourceYearID = p.YearID
WHERE [Year].ID <> p.YearID
ORDER BY IFNULL(c.Order_, 0), Farm.Name, [Year].Name'),

-- (YearID) -> the year with its farm; "Year.Name" is the year''s own name.
('Year_get',
'SELECT [Year].Name AS [Year.Name], Farm.Name AS [Farm.Name], Farm.LocaleID AS LocaleID, [Year].*
 FROM [Year] INNER JOIN Farm ON Farm.ID = [Year].FarmID WHERE [Year].ID = ?'),

-- (YearID, Percent) sheep share of each combined sheep & beef value: the sheep field (stock type 2)
-- takes Percent % of sheep + beef, where the beef field (stock type 3) is the one of the same name
-- and order.
('SheepBeefSplitIds_Sheep',
'WITH p(YearID, Pct) AS (SELECT ?, ?)
UPDATE DynamicFieldYear SET Value = CAST((CAST(Value AS REAL) + IFNULL((SELECT CAST(b.Value AS REAL)
        FROM DynamicFieldYear b INNER JOIN DynamicField bf ON bf.ID = b.DynamicFieldID
        INNER JOIN DynamicField sf ON sf.ID = DynamicFieldYear.DynamicFieldID
        WHERE b.YearID = DynamicFieldYear.YearID AND bf.StockTypeID = 3 AND bf.FieldName = sf.FieldName
          AND bf.DynamicFieldOrder_ = sf.DynamicFieldOrder_ ORDER BY b.ID LIMIT 1), 0)) * (SELECT Pct FROM p) / 100.0 AS TEXT)
WHERE YearID = (SELECT YearID FROM p)
  AND DynamicFieldID IN (SELECT sf.ID FROM DynamicField sf INNER JOIN DynamicField bf
        ON bf.FieldName = sf.FieldName AND bf.DynamicFieldOrder_ = sf.DynamicFieldOrder_
        WHERE sf.StockTypeID = 2 AND bf.StockTypeID = 3)
  AND TRIM(IFNULL(Value, '''')) <> '''' AND NOT Value GLOB ''*[^0-9.eE+-]*'''),

-- (YearID, Percent) beef share: after SheepBeefSplitIds_Sheep the beef field takes the rest,
-- sheep * (100 - Percent) / Percent.
('SheepBeefSplitIds_Beef',
'WITH p(YearID, Pct) AS (SELECT ?, ?)
UPDATE DynamicFieldYear SET Value = CAST(CASE WHEN (SELECT Pct FROM p) = 0 THEN CAST(Value AS REAL) ELSE IFNULL((SELECT CAST(s.Value AS REAL)
        FROM DynamicFieldYear s INNER JOIN DynamicField sf ON sf.ID = s.DynamicFieldID
        INNER JOIN DynamicField bf ON bf.ID = DynamicFieldYear.DynamicFieldID
        WHERE s.YearID = DynamicFieldYear.YearID AND sf.StockTypeID = 2 AND sf.FieldName = bf.FieldName
          AND sf.DynamicFieldOrder_ = bf.DynamicFieldOrder_ ORDER BY s.ID LIMIT 1), 0) * (100.0 - (SELECT Pct FROM p)) / (SELECT Pct FROM p) END AS TEXT)
WHERE YearID = (SELECT YearID FROM p)
  AND DynamicFieldID IN (SELECT bf.ID FROM DynamicField bf INNER JOIN DynamicField sf
        ON sf.FieldName = bf.FieldName AND sf.DynamicFieldOrder_ = bf.DynamicFieldOrder_
        WHERE bf.StockTypeID = 3 AND sf.StockTypeID = 2)
  AND (SELECT Pct FROM p) <> 0'),

-- (YearID) -> sheep field id, beef field id of each split pair the year holds.
('SheepBeefSplitIds',
'SELECT sf.ID AS SheepDynamicFieldID, bf.ID AS BeefDynamicFieldID
 FROM DynamicField sf INNER JOIN DynamicField bf ON bf.FieldName = sf.FieldName AND bf.DynamicFieldOrder_ = sf.DynamicFieldOrder_
 WHERE sf.StockTypeID = 2 AND bf.StockTypeID = 3
   AND EXISTS (SELECT 1 FROM DynamicFieldYear d WHERE d.YearID = ? AND d.DynamicFieldID IN (sf.ID, bf.ID))
 ORDER BY sf.ID'),

-- ================================================================= year control (add, copy, rollover)

-- (FarmID, YearNumber): every year of that farm and year number becomes a budget.
('Year_SetActualFlagByFarm_And_YearNumber',
'UPDATE [Year] SET Actual = 0 WHERE FarmID = ? AND [Year] = ?'),

-- (YearID)
('Year_SetActualFlagBy_YearID',
'UPDATE [Year] SET Actual = 1 WHERE ID = ?'),

-- (YearID)
('Year_SetBudgetFlagBy_YearID',
'UPDATE [Year] SET Actual = 0 WHERE ID = ?'),

-- (FarmID, YearNumber, ExcludeYearID) -> Name of the farm''s other Actual year of that number.
('Year_GetByFarm_And_ActualFlag',
'SELECT ID, Name FROM [Year] WHERE FarmID = ? AND [Year] = ? AND Actual <> 0 AND ID <> ? ORDER BY ID'),

-- (FarmID) -> number of the farm''s free-area years.
('YearsFreeAreaYears',
'SELECT COUNT(*) AS YearsUsed FROM [Year] WHERE FarmID = ? AND IsFreeArea <> 0'),

-- (FarmID, Count)
('FarmFreeAreaUsed_Update',
'WITH p(FarmID, YearsUsed) AS (SELECT ?, ?)
UPDATE Farm SET FreeAreaYearsUsed = (SELECT YearsUsed FROM p) WHERE ID = (SELECT FarmID FROM p)'),

-- (YearID, CopyMode ''Copy''/''Rollover'', Modified): a new Year row copied from YearID; a rollover
-- is the next year number; the copy is neither calculated, actual nor synchronised.
('Year_Copy',
'WITH p(YearID, CopyMode, Modified) AS (SELECT ?, ?, ?)
INSERT INTO [Year] (FarmID, Name, [Year], Franchise, Consultant, Description, Actual, LongAccountsFlag, Calculate, Calculated,
    IsFreeArea, UseStockReconciliation, LockedS1, LockedS2, LockedS3, LockedS4, LockedS5, PasswordS1, PasswordS2,
    Notes1, Notes2, Notes3, Notes4, Notes5, Notes6, Modified, ModifiedS1, ModifiedS2,
    AreaDairy, AreaDairyYoung, AreaDairyNonEffective, AreaSheepBeef, AreaSheepBeefNonEffective, AreaSheepBeefPercent,
    AreaSheepBeefNonEffectivePercent, AreaSheep, AreaSheepNonEffective, AreaBeef, AreaBeefNonEffective, AreaOther,
    AreaOtherNonEffective, AreaOther2, AreaOther2NonEffective, AreaCrop, AreaCropNonEffective, AreaTotal, AreaOtherTypeID,
    AreaOther2TypeID, OtherProd1Meat, OtherProd1Fibr, OtherProd1Milk, OtherProd2Meat, OtherProd2Fibr, OtherProd2Milk,
    DairyPresent, SheepBeefPresent, SheepPresent, BeefPresent, OtherPresent, Other2Present, CropPresent, OperatorStatus)
SELECT y.FarmID, y.Name, CASE WHEN p.CopyMode = ''Rollover'' THEN y.[Year] + 1 ELSE y.[Year] END, y.Franchise, y.Consultant,
    y.Description, 0, y.LongAccountsFlag, 0, 0,
    y.IsFreeArea, y.UseStockReconciliation, y.LockedS1, y.LockedS2, y.LockedS3, y.LockedS4, y.LockedS5, y.PasswordS1, y.PasswordS2,
    y.Notes1, y.Notes2, y.Notes3, y.Notes4, y.Notes5, y.Notes6, p.Modified, p.Modified, p.Modified,
    y.AreaDairy, y.AreaDairyYoung, y.AreaDairyNonEffective, y.AreaSheepBeef, y.AreaSheepBeefNonEffective, y.AreaSheepBeefPercent,
    y.AreaSheepBeefNonEffectivePercent, y.AreaSheep, y.AreaSheepNonEffective, y.AreaBeef, y.AreaBeefNonEffective, y.AreaOther,
    y.AreaOtherNonEffective, y.AreaOther2, y.AreaOther2NonEffective, y.AreaCrop, y.AreaCropNonEffective, y.AreaTotal, y.AreaOtherTypeID,
    y.AreaOther2TypeID, y.OtherProd1Meat, y.OtherProd1Fibr, y.OtherProd1Milk, y.OtherProd2Meat, y.OtherProd2Fibr, y.OtherProd2Milk,
    y.DairyPresent, y.SheepBeefPresent, y.SheepPresent, y.BeefPresent, y.OtherPresent, y.Other2Present, y.CropPresent, y.OperatorStatus
FROM [Year] y, p WHERE y.ID = p.YearID'),

-- (OldYearID, NewYearID, Modified): the old year''s values under the new year.
('DynamicFieldYear_Copy',
'WITH p(OldYearID, NewYearID, Modified) AS (SELECT ?, ?, ?)
INSERT INTO DynamicFieldYear (YearID, DynamicFieldID, Value, Modified)
SELECT p.NewYearID, d.DynamicFieldID, d.Value, p.Modified FROM DynamicFieldYear d, p WHERE d.YearID = p.OldYearID ORDER BY d.ID'),

-- (OldYearID, NewYearID, Modified): the old year''s month rows, attached to the new year''s copies
-- (run after DynamicFieldYear_Copy).
('DynamicFieldYearMonth_Copy',
'WITH p(OldYearID, NewYearID, Modified) AS (SELECT ?, ?, ?)
INSERT INTO DynamicFieldYearMonth (DynamicFieldYearID, Month1, Month2, Month3, Month4, Month5, Month6, Month7, Month8,
    Month9, Month10, Month11, Month12, Month13, Modified)
SELECT (SELECT MIN(nd.ID) FROM DynamicFieldYear nd WHERE nd.YearID = p.NewYearID AND nd.DynamicFieldID = od.DynamicFieldID),
    m.Month1, m.Month2, m.Month3, m.Month4, m.Month5, m.Month6, m.Month7, m.Month8, m.Month9, m.Month10, m.Month11,
    m.Month12, m.Month13, p.Modified
FROM p, DynamicFieldYearMonth m INNER JOIN DynamicFieldYear od ON od.ID = m.DynamicFieldYearID
WHERE od.YearID = p.OldYearID
  AND EXISTS (SELECT 1 FROM DynamicFieldYear nd WHERE nd.YearID = p.NewYearID AND nd.DynamicFieldID = od.DynamicFieldID)
ORDER BY m.ID'),

-- ================================================================= import, rollover, stock reconciliation

-- (P_YearID): existing values take the imported value wherever the sheet has one.
('ImportedDataUPDATE',
'UPDATE DynamicFieldYear SET Value = (SELECT CAST(i.Value AS TEXT) FROM ImportDynamicFieldsTable i
        WHERE i.DynamicFieldID = DynamicFieldYear.DynamicFieldID AND TRIM(IFNULL(i.Value, '''')) <> '''' LIMIT 1),
    Modified = datetime(''now'', ''localtime'')
WHERE YearID = ? AND DynamicFieldID IN (SELECT DynamicFieldID FROM ImportDynamicFieldsTable WHERE TRIM(IFNULL(Value, '''')) <> '''')'),

-- (P_YearID): the rollover import, first part: as ImportedDataUPDATE.
('ImportedDataRolloverUPDATE',
'UPDATE DynamicFieldYear SET Value = (SELECT CAST(i.Value AS TEXT) FROM ImportDynamicFieldsTable i
        WHERE i.DynamicFieldID = DynamicFieldYear.DynamicFieldID AND TRIM(IFNULL(i.Value, '''')) <> '''' LIMIT 1),
    Modified = datetime(''now'', ''localtime'')
WHERE YearID = ? AND DynamicFieldID IN (SELECT DynamicFieldID FROM ImportDynamicFieldsTable WHERE TRIM(IFNULL(Value, '''')) <> '''')'),

-- (P_YearID): the rollover import blanks the values the sheet leaves blank ...
('ImportedDataRolloverUPDATEBlanks_I',
'UPDATE DynamicFieldYear SET Value = '''', Modified = datetime(''now'', ''localtime'')
WHERE YearID = ? AND DynamicFieldID IN (SELECT DynamicFieldID FROM ImportDynamicFieldsTable WHERE TRIM(IFNULL(Value, '''')) = '''')'),

-- (P_YearID): ... and their monthly breakdown.
('ImportedDataRolloverUPDATEBlanks_II',
'DELETE FROM DynamicFieldYearMonth WHERE DynamicFieldYearID IN (SELECT d.ID FROM DynamicFieldYear d WHERE d.YearID = ?
    AND d.DynamicFieldID IN (SELECT DynamicFieldID FROM ImportDynamicFieldsTable WHERE TRIM(IFNULL(Value, '''')) = ''''))'),

-- (P_YearID): imported values of fields the year does not hold yet.
('ImportedDataINSERT',
'WITH p(YearID) AS (SELECT ?)
INSERT INTO DynamicFieldYear (YearID, DynamicFieldID, Value, Modified)
SELECT p.YearID, i.DynamicFieldID, CAST(MIN(i.Value) AS TEXT), datetime(''now'', ''localtime'')
FROM p, ImportDynamicFieldsTable i INNER JOIN DynamicField df ON df.ID = i.DynamicFieldID
WHERE TRIM(IFNULL(i.Value, '''')) <> ''''
  AND NOT EXISTS (SELECT 1 FROM DynamicFieldYear d WHERE d.YearID = p.YearID AND d.DynamicFieldID = i.DynamicFieldID)
GROUP BY i.DynamicFieldID'),

-- (P_YearID)
('Year_UpdateModified',
'UPDATE [Year] SET Modified = datetime(''now'', ''localtime'') WHERE ID = ?'),

-- (OldYearID, NewYearID) -> the rollover grid: the rollover fields (CalculationDynamicField rows
-- of CalculationID 1378; Sign = stock tab, Constant = heading format) with last and new year values.
-- Positional columns: Order, Stock, DynamicFieldYearID, DynamicFieldID, CalcFieldName, LastYear,
-- NewYear, Increase, PercentIncrease, HeadingFormat, CalculationID, Order2; then Partition
-- (1 = area row, 5 = stock estimate row).
('Stock_PrimaryNumbers',
'WITH p(OldYearID, NewYearID) AS (SELECT ?, ?),
r AS (SELECT c.Order_ AS Ord, IFNULL(c.Sign, '''') AS Stock, c.DynamicFieldID AS DynamicFieldID, IFNULL(c.Constant, '''') AS HeadingFormat,
        c.CalculationID AS CalculationID, df.FieldName AS FieldName,
        (SELECT o.Value FROM DynamicFieldYear o WHERE o.YearID = p.OldYearID AND o.DynamicFieldID = c.DynamicFieldID ORDER BY o.ID LIMIT 1) AS OldValue,
        (SELECT n.ID FROM DynamicFieldYear n WHERE n.YearID = p.NewYearID AND n.DynamicFieldID = c.DynamicFieldID ORDER BY n.ID LIMIT 1) AS NewID,
        (SELECT n.Value FROM DynamicFieldYear n WHERE n.YearID = p.NewYearID AND n.DynamicFieldID = c.DynamicFieldID ORDER BY n.ID LIMIT 1) AS NewValue
      FROM p, CalculationDynamicField c LEFT JOIN DynamicField df ON df.ID = c.DynamicFieldID
      WHERE c.CalculationID = 1378)
SELECT Ord AS [Order], Stock, NewID AS DynamicFieldYearID, DynamicFieldID, FieldName AS CalcFieldName,
    CAST(IFNULL(OldValue, 0) AS REAL) AS LastYear, CAST(IFNULL(NewValue, 0) AS REAL) AS NewYear,
    CAST(IFNULL(NewValue, 0) AS REAL) - CAST(IFNULL(OldValue, 0) AS REAL) AS Increase,
    CASE WHEN CAST(IFNULL(OldValue, 0) AS REAL) = 0 THEN 0.0
         ELSE (CAST(IFNULL(NewValue, 0) AS REAL) - CAST(IFNULL(OldValue, 0) AS REAL)) / CAST(OldValue AS REAL) END AS PercentIncrease,
    HeadingFormat, CalculationID, Ord AS Order2,
    CASE WHEN HeadingFormat LIKE ''H%'' THEN 1 WHEN HeadingFormat LIKE ''%I%'' THEN 5 ELSE 0 END AS Partition
FROM r ORDER BY Ord'),

-- (NewYearID, StockPct, AreaPct, StockTypeID): scales the new year''s numeric values of that stock
-- type: area-driven fields (AreaScalar) by 1 + AreaPct * AreaScalar, stock numbers (DataType
-- "StockNo") by 1 + StockPct, except the fields the rollover grid sets itself (CalculationID 1378).
-- Percentages are fractions (0.05 = 5%).
('Rollover_ScalarUpdate',
'WITH p(YearID, StockPct, AreaPct, StockTypeID) AS (SELECT ?, ?, ?, ?)
UPDATE DynamicFieldYear SET Value = CAST(CAST(Value AS REAL) * (1 + (SELECT CASE
        WHEN IFNULL(df.AreaScalar, 0) <> 0 THEN p.AreaPct * df.AreaScalar ELSE p.StockPct END
        FROM DynamicField df, p WHERE df.ID = DynamicFieldYear.DynamicFieldID)) AS TEXT)
WHERE YearID = (SELECT YearID FROM p)
  AND DynamicFieldID IN (SELECT df.ID FROM DynamicField df, p WHERE df.StockTypeID = p.StockTypeID
        AND (IFNULL(df.AreaScalar, 0) <> 0 OR IFNULL(df.DataType, '''') LIKE ''%StockNo%''))
  AND DynamicFieldID NOT IN (SELECT DynamicFieldID FROM CalculationDynamicField WHERE CalculationID = 1378)
  AND TRIM(IFNULL(Value, '''')) <> '''' AND NOT Value GLOB ''*[^0-9.eE+-]*'''),

-- (SubCategoryID, YearID, Mode 100..500) -> the stock reconciliation screen: the sub-category''s
-- fields of section Mode (DynamicFieldOrder_ Mode*100 .. Mode*100+9999; the first row, the
-- section heading, is the window title), with the year''s values.
('StockReconcilation',
'WITH p(SubCategoryID, YearID, Mode) AS (SELECT ?, ?, ?)
SELECT df.FieldName AS FieldName, df.StockTypeID AS StockTypeId, df.LocaleField AS LocaleField,
    df.DynamicFieldOrder_ AS DynamicFieldOrder_, df.Calculation AS Calculation, df.Heading AS Heading,
    df.Calculated AS Calculated, df.DataType AS DataType, df.ID AS DynamicFieldID,
    (SELECT d.Value FROM DynamicFieldYear d WHERE d.YearID = p.YearID AND d.DynamicFieldID = df.ID ORDER BY d.ID LIMIT 1) AS Value,
    df.Displayed AS Displayed
FROM DynamicField df, p
WHERE df.SubCategoryID = p.SubCategoryID
  AND df.DynamicFieldOrder_ >= p.Mode * 100 AND df.DynamicFieldOrder_ < p.Mode * 100 + 10000
ORDER BY df.DynamicFieldOrder_, df.ID'),

-- ================================================================= farmers/clients, farms, groups

-- (GroupID) used as a table -> farms not (yet) accepted in the group:
-- FarmID, FarmName, Fullname, Username, Password, Remember, UserGetsReports.
('AvailableFarms_Get',
'SELECT Farm.ID AS FarmID, Farm.Name AS FarmName, User_.Fullname AS Fullname, User_.Username AS Username,
    User_.Password AS Password, User_.Remember AS Remember, CAST(IFNULL(fg.UserGetsReports, 0) AS BOOLEAN) AS UserGetsReports
 FROM (Farm INNER JOIN User_ ON User_.ID = Farm.UserID)
    LEFT JOIN FarmGroup fg ON fg.FarmID = Farm.ID AND fg.GroupID = ?
 WHERE fg.ID IS NULL OR fg.GroupOK = 0
 ORDER BY Farm.Name'),

-- (GroupID) used as a table -> the group''s accepted farms, same columns.
('FarmsInGroup_Get',
'SELECT Farm.ID AS FarmID, Farm.Name AS FarmName, User_.Fullname AS Fullname, User_.Username AS Username,
    User_.Password AS Password, User_.Remember AS Remember, fg.UserGetsReports AS UserGetsReports
 FROM (Farm INNER JOIN User_ ON User_.ID = Farm.UserID)
    INNER JOIN FarmGroup fg ON fg.FarmID = Farm.ID
 WHERE fg.GroupID = ? AND fg.GroupOK <> 0
 ORDER BY Farm.Name'),

-- (FarmID) used as a table -> groups the farm has not asked to join:
-- GroupID, Name, Type, Accepted, FarmStatus, Password, Remember, FarmID.
('AvailableGroups_Get',
'WITH p(FarmID) AS (SELECT ?)
SELECT Group_.ID AS GroupID, Group_.FullName AS Name, GroupType.Description AS Type, CAST(IFNULL(fg.GroupOK, 0) AS BOOLEAN) AS Accepted,
    CAST(IFNULL(fg.FarmOK, 0) AS BOOLEAN) AS FarmStatus, Group_.Password AS Password, Group_.Remember AS Remember, p.FarmID AS FarmID
 FROM p, (Group_ LEFT JOIN GroupType ON GroupType.ID = Group_.GroupTypeID)
    LEFT JOIN FarmGroup fg ON fg.GroupID = Group_.ID AND fg.FarmID = p.FarmID
 WHERE fg.ID IS NULL OR fg.FarmOK = 0
 ORDER BY Group_.FullName'),

-- (FarmID) used as a table -> groups the farm has asked to join (FarmOK), same columns.
('GroupsFarmHasRequestedJoin',
'SELECT Group_.ID AS GroupID, Group_.FullName AS Name, GroupType.Description AS Type, fg.GroupOK AS Accepted,
    fg.FarmOK AS FarmStatus, Group_.Password AS Password, Group_.Remember AS Remember, fg.FarmID AS FarmID
 FROM (Group_ LEFT JOIN GroupType ON GroupType.ID = Group_.GroupTypeID)
    INNER JOIN FarmGroup fg ON fg.GroupID = Group_.ID
 WHERE fg.FarmID = ? AND fg.FarmOK <> 0
 ORDER BY Group_.FullName');
