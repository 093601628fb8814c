-- imsDB.accdb: saved searches, query presets, history, bookmarks and Excel reports.
BEGIN;
CREATE TABLE [SavedSearch] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT, [SearchID] TEXT, [SearchParameters] TEXT,
  [SearchDate] DATETIME, [SearchTime] DATETIME);
CREATE TABLE [SavedQuery] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT, [Type] TEXT, [ITCCode] TEXT,
  [ItemDescription] TEXT, [Mode] TEXT, [Region] TEXT, [Currency] TEXT, [Country] TEXT, [Port] TEXT,
  [Date Modified] DATETIME);
CREATE TABLE [History] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT, [SearchParameters] TEXT, [SearchDate] DATETIME);
CREATE TABLE [BookMark] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT, [Type] TEXT, [ITCCode] TEXT,
  [ItemDescription] TEXT, [Mode] TEXT, [Currency] TEXT, [Country] TEXT, [Port] TEXT, [MonthFrom] TEXT,
  [YearFrom] TEXT, [MonthTo] TEXT, [YearTo] TEXT, [Date Modified] DATETIME);
CREATE TABLE [ExcelReport] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT, [FileName] TEXT, [FileDate] DATETIME,
  [Path] TEXT);
CREATE TABLE [ReportViewStatus] ([Status] INTEGER);

-- The sample saved search; its rows are table Search1 in SaveSearch.accdb.
INSERT INTO [SavedSearch] ([SearchID], [SearchParameters], [SearchDate], [SearchTime]) VALUES
('Search1','Export, Chapter - 10063020,  Mode - All,December,2021 to December,2021','2021-12-31','2021-12-31 10:15:00');
INSERT INTO [SavedQuery] ([Type], [ITCCode], [ItemDescription], [Mode], [Region], [Currency], [Country], [Port],
  [Date Modified]) VALUES ('Export','10063020','','','','','','','2021-12-31 10:20:00');
INSERT INTO [ReportViewStatus] VALUES (0);
COMMIT;
