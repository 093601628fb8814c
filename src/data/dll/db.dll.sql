-- dll/db.dll: the empty [Search] table every search copies to the temp folder as tempEI.accdb.
-- Money and quantities are DOUBLE: Mono.Data.Sqlite reads a column declared REAL as Single.
CREATE TABLE [Search] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT, [Date] DATETIME, [ItemNo] TEXT, [ItemDes] TEXT,
  [Qty] DOUBLE, [Unit] TEXT, [Value(INR)] DOUBLE, [Value($USD)] DOUBLE, [Value(€Euro)] DOUBLE, [Rate(INR)] DOUBLE,
  [Rate($USD)] DOUBLE, [Rate(€Euro)] DOUBLE, [FPort] TEXT, [CountName] TEXT, [Port] TEXT, [Mode] TEXT,
  [Parname] TEXT, [Shippers Name] TEXT, [Month] TEXT, [Year] TEXT, [Duty] DOUBLE, [Total Duty] DOUBLE,
  [Total Value with Duty] DOUBLE, [Rate with Duty] DOUBLE, [Currency] DOUBLE);
