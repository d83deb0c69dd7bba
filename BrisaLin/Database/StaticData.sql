-- BrisaLin starting ("static") data: the rows the program reads before and while the year screens
-- show, kept small. The same file is loaded into the synchronisation server replacement's
-- database (stubs/FarmSync/make-server.sh), which serves these tables on Refresh Static Data.
-- Load after Schema.sql and Queries.sql.
--
-- Formulas (DynamicField.Calculation/MonthCalculation, CalculationDynamicField.Description) use
-- the calculation engine's grammar (ClsCalculation): a bare whole number is a data field id (its
-- value for the year, or for the month in a month formula), <n> is the constant n, with + - * / ^
-- and brackets; the word LookupCalculationByLocale takes the field's CalculationDynamicField row for
-- the farm's locale (or 'Default'). Every field a formula reads has a DynamicFieldDependancy row.
-- No licence is granted here: no licence types, expiry dates or privileged (Godmode) passwords.

INSERT INTO Version (ID, Version) VALUES (1, '5.03.08');

-- Licence parameters read by ClsGlobal.LoadStaticData (whole numbers).
INSERT INTO Settings (Description, Value) VALUES
('DAYS_PER_ANNUALREPORT_LICENSE', '63'),
('DAYS_PER_UPGRADETOPHYSICAL_LICENSE', '63'),
('FREE_AREAS_PER_LICENSE', '1'),
('MONTHS_PER_LICENSE', '12'),
('MONTHS_THAT_UPGRADE_ALLOWED', '10');

INSERT INTO [DateTime] (ClientAdjustment) VALUES (0);

INSERT INTO StockType (ID, Name) VALUES
(0, 'All'), (1, 'Dairy'), (2, 'Sheep'), (3, 'Beef'), (4, 'Other'), (5, 'Estimates'), (6, 'Other 2'), (7, 'Crop');

-- Validation types = ClsValidate.EnumValidateType values.
INSERT INTO ValidationType (ID, Description) VALUES
(0, 'None'), (1, 'Zero only'), (2, 'Non zero'), (3, 'Cannot be blank'), (4, 'Exceeds maximum'),
(7, 'Non negative'), (10, 'Zero preferred');

-- Sections = the six year grids (grid index + 1); section 6 holds the reports.
INSERT INTO DynamicFieldSection (ID, Name, Helptext) VALUES
(1, 'Physical', 'Farm areas, production and stock numbers.'),
(2, 'Financial', 'Income and expenses for the year.'),
(3, 'Cash Flow', 'Monthly cash flow.'),
(4, 'Analysis', 'Key ratios of the year.'),
(5, 'Benchmarks', 'The year against its comparison years.'),
(6, 'Reports', 'Printable reports.');

-- Categories = top tabs. StockTypeID: 0 any, 1 dairy, 2 sheep, 3 beef, 4 other, 6 other2, 7 crop.
-- 100 is the stock reconciliation category (shown with Use Stock Reconciliation).
INSERT INTO DynamicFieldCategory (ID, SectionID, Category, StockTypeID, Order_) VALUES
(1, 1, 'Farm', 0, 1),
(2, 1, 'Dairy', 1, 2),
(3, 1, 'Sheep', 2, 3),
(4, 1, 'Beef', 3, 4),
(100, 1, 'Stock Reconciliation', 0, 5),
(20, 2, 'Income && Expenses', 0, 1),
(30, 3, 'Cash Flow', 0, 1),
(40, 4, 'Key Ratios', 0, 1),
(50, 5, 'Benchmarks', 0, 1),
(61, 6, 'Reports', 0, 1);

-- Sub-categories = side tabs. Monthly ones show the twelve (thirteen) month columns.
INSERT INTO DynamicFieldSubCategory (ID, CategoryID, Name, ReportName, Monthly, StockTypeID, Helptext, Order_) VALUES
(10, 1, 'Areas', 'Farm Areas', 0, 0, 'Areas come from the year''s area details.', 1),
(20, 2, 'Milk Production', 'Dairy Production', 0, 1, 'Cows, production per cow and milk price.', 1),
(31, 3, 'Sheep Trading', 'Sheep Trading', 0, 2, NULL, 1),
(41, 4, 'Beef Trading', 'Beef Trading', 0, 3, NULL, 1),
(1001, 100, 'Dairy Stock Rec', 'Dairy Stock Reconciliation', 0, 1, 'Opening and closing numbers, sales, purchases and deaths.', 1),
(201, 20, 'Income', 'Income', 0, 0, NULL, 1),
(202, 20, 'Expenses', 'Expenses', 0, 0, NULL, 2),
(301, 30, 'Cash Flow', 'Cash Flow', 1, 0, 'Receipts and payments by month.', 1),
(401, 40, 'Ratios', 'Key Ratios', 0, 0, NULL, 1),
(501, 50, 'Production', 'Production Benchmarks', 0, 1, NULL, 1),
(6101, 61, 'Dairy Summary', 'Dairy Summary', 0, 1, NULL, 1);

-- Report tabs of the Reports section: Charts (category 60, shown as charts by the year editor) and
-- DOT Reports (category 109, the DOT tab; it lists the DotReports files named "<sub-category>-...").
-- Chart sub-categories are those ReportCharts knows (250 dairy, 254 total); each chart row's order
-- (grid column 7) picks the chart it feeds, its name (column 18) labels the series.
INSERT INTO DynamicFieldCategory (ID, SectionID, Category, StockTypeID, Order_) VALUES
(60, 6, 'Charts', 0, 2),
(109, 6, 'DOT Reports', 0, 3);
INSERT INTO DynamicFieldSubCategory (ID, CategoryID, Name, ReportName, Monthly, StockTypeID, Helptext, Order_) VALUES
(250, 60, 'Dairy Charts', 'Dairy Charts', 0, 1, NULL, 1),
(254, 60, 'Total Charts', 'Total Charts', 0, 5, NULL, 2),
(1091, 109, 'Dairy DOT Report', 'Dairy DOT Report', 0, 1, 'Choose a region, year and benchmark.', 1);
INSERT INTO DynamicField VALUES
(25001, 250, 'Operating profit', 15, 'Currency', 0, NULL, 0, 1, 1, NULL, 0, '2205', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(25002, 250, 'Operating profit per ha', 45, 'Currency', 0, NULL, 0, 1, 1, NULL, 0, '4011', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(25003, 250, 'Operating profit margin', 55, 'Percent', 0, NULL, 0, 1, 1, NULL, 0, '2205/2103', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(25004, 250, 'Milk solids per ha (kg)', 65, 'Double', 1, NULL, 0, 1, 1, NULL, 0, '2004', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(25005, 250, 'Milk solids per cow (kg)', 95, 'Double', 1, NULL, 0, 1, 1, NULL, 0, '2002', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(25401, 254, 'Operating profit', 15, 'Currency', 0, NULL, 0, 1, 1, NULL, 0, '2205', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(25402, 254, 'Operating profit per ha', 45, 'Currency', 0, NULL, 0, 1, 1, NULL, 0, '4011', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(25403, 254, 'Operating profit margin', 55, 'Percent', 0, NULL, 0, 1, 1, NULL, 0, '2205/2103', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL);
INSERT INTO DynamicFieldDependancy (AffectedDynamicFieldID, DynamicFieldID, AffectedDependancyType, DependancyType) VALUES
(2205, 25001, '', ''), (4011, 25002, '', ''), (2205, 25003, '', ''), (2103, 25003, '', ''),
(2004, 25004, '', ''), (2002, 25005, '', ''),
(2205, 25401, '', ''), (4011, 25402, '', ''), (2205, 25403, '', ''), (2103, 25403, '', '');

-- DynamicField: (ID, SubCategoryID, FieldName, DynamicFieldOrder_, DataType, StockTypeID, LocaleField,
--   Heading, Calculated, Displayed, ToolTip, CalculationID, Calculation, MonthCalculation,
--   Month12Calculation, Month13Calculation, ShowMonthlyPercentages, ValidationTypeID,
--   HideLeftColumns, HideRightColumns, AllowMonth13Edit, TaxScalar, AreaScalar)
INSERT INTO DynamicField VALUES
-- Farm / Areas: the values the year header (YearControl) writes on save, shown locked.
(300, 10, 'Farm details', 10, 'String', 0, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(306, 10, 'Farm name', 20, 'String', 0, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(309, 10, 'Year', 30, 'Integer', 0, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(312, 10, 'Dairy effective area (ha)', 40, 'Double', 1, NULL, 0, 1, 1, 'From the area details.', 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, 1),
(317, 10, 'Dairy young stock area (ha)', 45, 'Double', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, 1),
(319, 10, 'Sheep area (ha)', 50, 'Double', 2, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, 1),
(322, 10, 'Beef area (ha)', 60, 'Double', 3, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, 1),
(325, 10, '<o1> area (ha)', 62, 'Double', 4, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, 1),
(100325, 10, '<o2> area (ha)', 64, 'Double', 6, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, 1),
(200325, 10, 'Crop area (ha)', 66, 'Double', 7, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, 1),
(327, 10, 'Total area (ha)', 70, 'Double', 0, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(8666, 10, 'Pasture energy (MJ ME/kg DM)', 80, 'Double', 1, NULL, 0, 0, 1, 'Defaults to the locale''s value.', 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(11187, 10, 'Financial year start month', 90, 'Integer', 0, NULL, 0, 0, 1, '1 = January ... 12 = December', 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(22, 10, 'Currency conversion rate', 100, 'Double', 0, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2207, 10, 'ACC levy', 110, 'CurrencyLocaleSpecific', 0, 'NZ', 0, 0, 1, 'Shown for New Zealand farms only.', 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(328, 10, 'Other stock type', 900, 'Integer', 4, NULL, 0, 1, 0, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(11352, 10, 'Licence type', 910, 'String', 0, NULL, 0, 1, 0, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(100328, 10, 'Other 2 stock type', 920, 'Integer', 6, NULL, 0, 1, 0, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(200328, 10, 'Crop type', 930, 'Integer', 7, NULL, 0, 1, 0, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
-- The primary numbers of the other stock types and the crop, carried by the rollover (CalculationID 1378).
(4301, 10, '<o1> stock numbers', 940, 'IntegerStockNo', 4, NULL, 0, 0, 0, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(104301, 10, '<o2> stock numbers', 950, 'IntegerStockNo', 6, NULL, 0, 0, 0, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(204301, 10, 'Crop harvested (t)', 960, 'Double', 7, NULL, 0, 0, 0, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
-- Dairy / Milk Production: inputs, a picklist, and calculated fields.
(2000, 20, 'Milk production', 10, 'String', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2001, 20, 'Cows milked', 20, 'IntegerStockNo', 1, NULL, 0, 0, 1, 'Peak cows milked', 0, NULL, NULL, NULL, NULL, 0, 7, 0, 0, 0, NULL, NULL),
(2002, 20, 'Milk solids per cow (kg)', 30, 'Double', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2003, 20, 'Total milk solids (kg)', 40, 'Double', 1, NULL, 0, 1, 1, 'Cows milked x milk solids per cow', 0, '2001*2002', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2004, 20, 'Milk solids per effective ha (kg)', 50, 'Double', 1, NULL, 0, 1, 1, NULL, 0, '2003/312', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2005, 20, 'Milk price ($/kg MS)', 60, 'Currency3', 1, NULL, 0, 0, 1, 'Defaults to the locale''s price.', 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2006, 20, 'Milk revenue', 70, 'Currency', 1, NULL, 0, 1, 1, NULL, 0, '2003*2005', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2007, 20, 'Main fertiliser product', 80, 'ComboFert', 1, NULL, 0, 0, 1, 'Pick from the fertiliser products', 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2008, 20, 'Replacement rate', 90, 'Percent', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2009, 20, 'District milk price ($/kg MS)', 100, 'Currency3', 1, NULL, 0, 1, 1, 'The locale''s reference price.', 2009, 'LookupCalculationByLocale', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
-- Sheep and beef trading: a pair of the same name and order (split by SheepBeefSplitIds_*).
(3100, 31, 'Sheep trading', 10, 'String', 2, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(3101, 31, 'Stock sold', 20, 'IntegerStockNo', 2, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(3102, 31, 'Average sale price', 30, 'Currency', 2, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(3103, 31, 'Sheep sales', 40, 'Currency', 2, NULL, 0, 1, 1, NULL, 0, '3101*3102', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(4100, 41, 'Beef trading', 10, 'String', 3, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(4101, 41, 'Stock sold', 20, 'IntegerStockNo', 3, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(4102, 41, 'Average sale price', 30, 'Currency', 3, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(4103, 41, 'Beef sales', 40, 'Currency', 3, NULL, 0, 1, 1, NULL, 0, '4101*4102', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
-- Dairy stock reconciliation: sections by DynamicFieldOrder_ (10000 stock rec, 20000 sales,
-- 30000 purchases, 40000 reproduction & deaths); records of one order form one grid row, one per
-- column, laid out as FrmStockReconcil's grid formulas read them. The first field of a section is
-- its title. Stock rec: difference (opening + bought - sold - closing), TOTAL row and change row.
-- Sales/purchases: the private row shows the stock rec number sold/bought less the auction row
-- below it; TOTAL ten rows from the end; net = TOTAL - first + second - third adjustment.
-- Reproduction & deaths: fixed rows (calving rate, stock at risk, death rate).
(5000, 1001, 'Dairy Stock Reconciliation', 10000, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5010, 1001, 'Class', 10010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5011, 1001, 'Opening', 10010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5012, 1001, 'Value/head', 10010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5013, 1001, 'Difference', 10010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5014, 1001, 'Bought', 10010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5015, 1001, 'Sold', 10010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5016, 1001, 'Closing', 10010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5017, 1001, 'Value/head', 10010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5020, 1001, '', 10020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5021, 1001, 'no.', 10020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5022, 1001, '$', 10020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5023, 1001, 'no.', 10020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5024, 1001, 'no.', 10020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5025, 1001, 'no.', 10020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5026, 1001, 'no.', 10020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5027, 1001, '$', 10020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5030, 1001, 'Cows', 10030, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5031, 1001, '', 10030, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5032, 1001, '', 10030, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5033, 1001, '', 10030, 'IntegerStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5034, 1001, '', 10030, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5035, 1001, '', 10030, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5036, 1001, '', 10030, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5037, 1001, '', 10030, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5040, 1001, 'Heifers', 10040, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5041, 1001, '', 10040, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5042, 1001, '', 10040, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5043, 1001, '', 10040, 'IntegerStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5044, 1001, '', 10040, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5045, 1001, '', 10040, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5046, 1001, '', 10040, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5047, 1001, '', 10040, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5050, 1001, 'TOTAL', 10050, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5051, 1001, '', 10050, 'IntegerStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5052, 1001, '', 10050, 'CurrencyStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5053, 1001, '', 10050, 'IntegerStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5054, 1001, '', 10050, 'IntegerStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5055, 1001, '', 10050, 'IntegerStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5056, 1001, '', 10050, 'IntegerStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5057, 1001, '', 10050, 'CurrencyStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5060, 1001, '', 10060, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5061, 1001, '', 10060, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5062, 1001, '', 10060, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5063, 1001, 'Change between years', 10060, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5064, 1001, '', 10060, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5065, 1001, '', 10060, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5066, 1001, '', 10060, 'IntegerStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5067, 1001, '', 10060, 'CurrencyStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5200, 1001, 'Sales', 20000, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5210, 1001, 'Class', 20010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5211, 1001, 'Number', 20010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5212, 1001, 'Value', 20010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5213, 1001, 'Value/head', 20010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5214, 1001, 'Weight', 20010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5215, 1001, 'Weight/head', 20010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5216, 1001, 'Value/kg', 20010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5220, 1001, '', 20020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5221, 1001, 'no.', 20020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5222, 1001, '$', 20020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5223, 1001, '$/head', 20020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5224, 1001, 'kg', 20020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5225, 1001, 'kg/head', 20020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5226, 1001, '$/kg', 20020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5230, 1001, 'Cows - private', 20030, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5231, 1001, '', 20030, 'IntegerStockRec', 1, NULL, 0, 1, 1, NULL, 0, '5035', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5232, 1001, '', 20030, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5233, 1001, '', 20030, 'CurrencyStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5234, 1001, '', 20030, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5235, 1001, '', 20030, 'SingleStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5236, 1001, '', 20030, 'CurrencyStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5240, 1001, 'Cows - at auction', 20040, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5241, 1001, '', 20040, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5242, 1001, '', 20040, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5243, 1001, '', 20040, 'CurrencyStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5244, 1001, '', 20040, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5245, 1001, '', 20040, 'SingleStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5246, 1001, '', 20040, 'CurrencyStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5250, 1001, 'TOTAL', 20050, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5251, 1001, '', 20050, 'IntegerStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5252, 1001, '', 20050, 'CurrencyStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5253, 1001, '', 20050, 'CurrencyStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5254, 1001, '', 20050, 'IntegerStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5255, 1001, '', 20050, 'SingleStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5256, 1001, '', 20050, 'CurrencyStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5260, 1001, 'Less commission', 20060, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5261, 1001, '', 20060, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5262, 1001, '', 20060, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5270, 1001, 'Plus rebates', 20070, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5271, 1001, '', 20070, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5272, 1001, '', 20070, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5280, 1001, 'Less freight', 20080, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5281, 1001, '', 20080, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5282, 1001, '', 20080, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5290, 1001, 'Net sales', 20090, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5291, 1001, '', 20090, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5292, 1001, '', 20090, 'CurrencyStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5400, 1001, 'Purchases', 30000, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5410, 1001, 'Class', 30010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5411, 1001, 'Number', 30010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5412, 1001, 'Value', 30010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5413, 1001, 'Value/head', 30010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5414, 1001, 'Weight', 30010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5415, 1001, 'Weight/head', 30010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5416, 1001, 'Value/kg', 30010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5420, 1001, '', 30020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5421, 1001, 'no.', 30020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5422, 1001, '$', 30020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5423, 1001, '$/head', 30020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5424, 1001, 'kg', 30020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5425, 1001, 'kg/head', 30020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5426, 1001, '$/kg', 30020, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5430, 1001, 'Cows - private', 30030, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5431, 1001, '', 30030, 'IntegerStockRec', 1, NULL, 0, 1, 1, NULL, 0, '5034', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5432, 1001, '', 30030, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5433, 1001, '', 30030, 'CurrencyStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5434, 1001, '', 30030, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5435, 1001, '', 30030, 'SingleStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5436, 1001, '', 30030, 'CurrencyStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5440, 1001, 'Cows - at auction', 30040, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5441, 1001, '', 30040, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5442, 1001, '', 30040, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5443, 1001, '', 30040, 'CurrencyStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5444, 1001, '', 30040, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5445, 1001, '', 30040, 'SingleStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5446, 1001, '', 30040, 'CurrencyStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5450, 1001, 'TOTAL', 30050, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5451, 1001, '', 30050, 'IntegerStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5452, 1001, '', 30050, 'CurrencyStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5453, 1001, '', 30050, 'CurrencyStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5454, 1001, '', 30050, 'IntegerStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5455, 1001, '', 30050, 'SingleStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5456, 1001, '', 30050, 'CurrencyStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5460, 1001, 'Less rebates', 30060, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5461, 1001, '', 30060, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5462, 1001, '', 30060, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5470, 1001, 'Plus commission', 30070, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5471, 1001, '', 30070, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5472, 1001, '', 30070, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5480, 1001, 'Less freight', 30080, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5481, 1001, '', 30080, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5482, 1001, '', 30080, 'CurrencyStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5490, 1001, 'Net purchases', 30090, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5491, 1001, '', 30090, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5492, 1001, '', 30090, 'CurrencyStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5600, 1001, 'Reproduction & Deaths', 40000, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5610, 1001, 'Reproduction', 40010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5611, 1001, 'Number', 40010, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5620, 1001, 'Cows mated', 40020, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5621, 1001, '', 40020, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5630, 1001, 'Cows empty', 40030, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5631, 1001, '', 40030, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5640, 1001, 'Heifers calving', 40040, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5641, 1001, '', 40040, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5650, 1001, 'Heifers mated', 40050, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5651, 1001, '', 40050, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5660, 1001, 'Heifer calving rate (%)', 40060, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5661, 1001, '', 40060, 'SingleStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5670, 1001, 'Cows and heifers calving', 40070, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5671, 1001, '', 40070, 'IntegerStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5680, 1001, 'Calves born to cows', 40080, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5681, 1001, '', 40080, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5690, 1001, 'Calves born to heifers', 40090, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5691, 1001, '', 40090, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5700, 1001, 'Calves born', 40100, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5701, 1001, '', 40100, 'IntegerStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5710, 1001, 'Calving rate', 40110, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5711, 1001, '', 40110, 'PercentStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5720, 1001, '', 40120, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5721, 1001, '', 40120, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5730, 1001, 'Deaths', 40130, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5731, 1001, 'Number', 40130, 'StringStockRec', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5740, 1001, 'Opening numbers', 40140, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5741, 1001, '', 40140, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5750, 1001, 'Plus calves born and bought', 40150, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5751, 1001, '', 40150, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5760, 1001, 'Less sold', 40160, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5761, 1001, '', 40160, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5770, 1001, 'Stock at risk', 40170, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5771, 1001, '', 40170, 'IntegerStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5780, 1001, 'Deaths', 40180, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5781, 1001, '', 40180, 'IntegerStockRec', 1, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5790, 1001, 'Death rate', 40190, 'StringStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(5791, 1001, '', 40190, 'PercentStockRec', 1, NULL, 0, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
-- Run straight away by RunAllCalculations (both passes, with or without stock reconciliation): the sales
-- and purchases private rows from the stock rec numbers. A hidden last row of the sheet; its order is no
-- multiple of 10000, which would make it a fifth (wool) section heading.
(5900, 1001, 'Stock rec sales and purchases', 90001, 'Integer', 1, NULL, 0, 1, 0, NULL, 0, ',Immed:5231,5431', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
-- Income & Expenses.
(2100, 201, 'Income', 10, 'String', 0, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2101, 201, 'Milk revenue', 20, 'Currency', 1, NULL, 0, 1, 1, NULL, 0, '2006', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2102, 201, 'Other income', 30, 'Currency', 0, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, 1, NULL),
(2103, 201, 'Total income', 40, 'Currency', 0, NULL, 0, 1, 1, NULL, 0, '2101+2102', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2200, 202, 'Expenses', 10, 'String', 0, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2201, 202, 'Wages', 20, 'Currency', 0, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, 1, NULL),
(2202, 202, 'Animal health', 30, 'Currency', 0, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, 1, NULL),
(2204, 202, 'Total expenses', 40, 'Currency', 0, NULL, 0, 1, 1, NULL, 0, '2201+2202', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2205, 202, 'Operating profit', 50, 'Currency', 0, NULL, 0, 1, 1, NULL, 0, '2103-2204', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(2206, 202, 'Expenses as a share of income', 60, 'Percent', 0, NULL, 0, 1, 1, NULL, 0, '2204/2103', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
-- Cash flow: monthly inputs and a monthly calculation.
(7000, 301, 'Cash flow', 10, 'String', 0, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(7001, 301, 'Receipts', 20, 'Currency', 0, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 1, 0, 0, 0, 0, NULL, NULL),
(7002, 301, 'Payments', 30, 'Currency', 0, NULL, 0, 0, 1, NULL, 0, NULL, NULL, NULL, NULL, 1, 0, 0, 0, 0, NULL, NULL),
(7003, 301, 'Net cash', 40, 'Currency', 0, NULL, 0, 1, 1, NULL, 0, '7001-7002', '7001-7002', NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
-- Key ratios and benchmarks.
(4010, 401, 'Key ratios', 10, 'String', 0, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(4011, 401, 'Operating profit per ha', 20, 'Currency', 0, NULL, 0, 1, 1, NULL, 0, '2205/327', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(4012, 401, 'Milk revenue per cow', 30, 'Currency', 1, NULL, 0, 1, 1, NULL, 0, '2006/2001', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(9010, 501, 'Production', 10, 'String', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(9011, 501, 'Milk solids per cow (kg)', 20, 'Double', 1, NULL, 0, 1, 1, NULL, 0, '2002', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(9012, 501, 'Cows per effective ha', 30, 'Double', 1, NULL, 0, 1, 1, NULL, 0, '2001/312', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
-- Reports / Dairy Summary.
(6100, 6101, 'Dairy summary', 10, 'String', 1, NULL, 1, 1, 1, NULL, 0, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(6101, 6101, 'Total milk solids (kg)', 20, 'Double', 1, NULL, 0, 1, 1, NULL, 0, '2003', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(6102, 6101, 'Milk solids per effective ha (kg)', 30, 'Double', 1, NULL, 0, 1, 1, NULL, 0, '2004', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL),
(6103, 6101, 'Operating profit', 40, 'Currency', 0, NULL, 0, 1, 1, NULL, 0, '2205', NULL, NULL, NULL, 0, 0, 0, 0, 0, NULL, NULL);

-- Each row: (the field a formula reads, the calculated field); types '' standard, 'MONTHS' month
-- formula. In the table the calculated field is DynamicFieldID and the field it reads is
-- AffectedDynamicFieldID (BuildDynamicFieldDataStructures: a changed field recalculates the fields
-- it supports; a calculation waits for the fields it depends on).
INSERT INTO DynamicFieldDependancy (AffectedDynamicFieldID, DynamicFieldID, AffectedDependancyType, DependancyType) VALUES
(2001, 2003, '', ''), (2002, 2003, '', ''),
(2003, 2004, '', ''), (312, 2004, '', ''),
(2003, 2006, '', ''), (2005, 2006, '', ''),
(3101, 3103, '', ''), (3102, 3103, '', ''),
(4101, 4103, '', ''), (4102, 4103, '', ''),
(2006, 2101, '', ''),
(2101, 2103, '', ''), (2102, 2103, '', ''),
(2201, 2204, '', ''), (2202, 2204, '', ''),
(2103, 2205, '', ''), (2204, 2205, '', ''),
(2103, 2206, '', ''), (2204, 2206, '', ''),
(7001, 7003, '', ''), (7002, 7003, '', ''),
(7001, 7003, 'MONTHS', 'MONTHS'), (7002, 7003, 'MONTHS', 'MONTHS'),
(2205, 4011, '', ''), (327, 4011, '', ''), (2006, 4012, '', ''), (2001, 4012, '', ''),
(2002, 9011, '', ''), (2001, 9012, '', ''), (312, 9012, '', ''),
(2003, 6101, '', ''), (2004, 6102, '', ''), (2205, 6103, '', ''),
(5035, 5231, '', ''), (5034, 5431, '', '');

-- Formulas outside DynamicField: CalculationID 10 = a new year's default values; CalculationID =
-- DynamicFieldID = lookup by locale (Constant = locale or 'Default'); CalculationID 1378 = the
-- rollover fields (Sign = stock tab, Constant = heading format of Stock_PrimaryNumbers,
-- DynamicFieldID_Operator = field whose value is carried over).
INSERT INTO CalculationDynamicField (DynamicFieldID, CalculationID, Description, Sign, Constant, Order_, DynamicFieldID_Operator) VALUES
(22, 10, '<1>', '+', 'Default', 1, 0),
(11187, 10, '<7>', '+', 'Default', 2, 0),
(2005, 10, '<7.5>', '+', 'Default', 3, 0),
(2009, 2009, '<7.5>', '+', 'NZ', 1, 0),
(2009, 2009, '<6>', '+', 'Default', 2, 0),
(312, 1378, NULL, 'Dairy', 'H', 1, 312),
(317, 1378, NULL, 'Dairy', '', 2, 317),
(2001, 1378, NULL, 'Dairy', 'IP', 3, 2001),
(319, 1378, NULL, 'Sheep', 'H', 1, 319),
(3102, 1378, NULL, 'Sheep', '', 2, 3102),
(3101, 1378, NULL, 'Sheep', 'IP', 3, 3101),
(322, 1378, NULL, 'Beef', 'H', 1, 322),
(4102, 1378, NULL, 'Beef', '', 2, 4102),
(4101, 1378, NULL, 'Beef', 'IP', 3, 4101),
(325, 1378, NULL, 'Other', 'H', 1, 325),
(328, 1378, NULL, 'Other', '', 2, 328),
(4301, 1378, NULL, 'Other', 'IP', 3, 4301),
(100325, 1378, NULL, 'Other2', 'H', 1, 100325),
(100328, 1378, NULL, 'Other2', '', 2, 100328),
(104301, 1378, NULL, 'Other2', 'IP', 3, 104301),
(200325, 1378, NULL, 'Crop', 'H', 1, 200325),
(200328, 1378, NULL, 'Crop', '', 2, 200328),
(204301, 1378, NULL, 'Crop', 'IP', 3, 204301);

INSERT INTO Locale (Name, Description, GroupTaxRate, OpportunityCostOfCapital, PastureMJperKilogramDM) VALUES
('NZ', 'New Zealand', 0.28, 0.06, '11'),
('AU', 'Australia', 0.30, 0.07, '10.5');

INSERT INTO Location (Name, NoHotDays, EnergyHot, NoColdDays, EnergyCold) VALUES
('Waikato', 10, 1.5, 20, 2),
('Canterbury', 15, 1.5, 35, 2.5);

INSERT INTO PicklistHeader (ID, PicklistName) VALUES (1, 'OPERATORSTATUS'), (2, 'OTHERFARMTYPE');
INSERT INTO Picklist (PicklistID, GroupingID, PicklistEntry, PicklistOrder) VALUES
(1, 1, 'Owner operator', 1), (1, 2, 'Sharemilker', 2), (1, 3, 'Lessee', 3),
(2, 1, 'Deer', 1), (2, 2, 'Goats', 2), (2, 3, 'Alpacas', 3);

INSERT INTO SalarySteps (Locale, Type, Order_, Step, Scalar, Cutoff) VALUES
('Default', 'Dairy_Manager', 1, 200, 250, 0),
('Default', 'Dairy_Manager', 2, -1, 150, 0);

INSERT INTO FertiliserProducts (ID, Description, [Order], N, P, K, S, Mg, Ca) VALUES
(1, 'Urea', 1, 46, 0, 0, 0, 0, 0),
(2, 'Superphosphate', 2, 0, 9, 0, 11, 0, 20),
(3, 'Potassic super', 3, 0, 6, 17, 8, 0, 14);

INSERT INTO LicenseSettings (Locale, Amount, TaxRate, TaxDesc, Taxable, Currency) VALUES
('New Zealand', '150', '0.15', 'GST', 1, 'NZD'),
('Australia', '140', '0.1', 'GST', 1, 'AUD');

-- 8 is the system account type (not offered for new groups).
INSERT INTO GroupType (ID, Description) VALUES
(1, 'Discussion Group'), (2, 'Consultant Clients'), (8, 'BrisaLin Account');

INSERT INTO HelpText (Description, [Help Text]) VALUES
('General Help Text', 'Enter the year''s areas, then work through the tabs from left to right.'),
('Comparison Years Help Text', 'Move the years to compare into the right-hand list, in the order wanted.'),
('Column Sizing', 'Drag a column edge to resize it; the width is kept for this screen.');

INSERT INTO Token (Token, TextToSubstitute, CalculationId, IsOther2, Locale) VALUES
('$', '$', 2, 0, 'NZ'),
('$', 'A$', 2, 0, 'AU'),
('<hecac>', 'Hectare', 2, 0, 'NZ'),
('<hecac>', 'Hectare', 2, 0, 'AU'),
('<stock>', 'hinds', 3, 0, 'Deer'),
('<stock>', 'does', 3, 1, 'Goats'),
('<stock>', 'stock', 3, 0, 'Default');
