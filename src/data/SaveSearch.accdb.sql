-- SaveSearch.accdb: one table per saved search, named by its [SavedSearch].[SearchID] in imsDB.accdb,
-- with the grid's column names. Search1 is the sample (ITC code 10063020, exports of December 2021).
BEGIN;
CREATE TABLE [Search1] ([Date] DATETIME, [ITC HS Code] TEXT, [Exported Product Description] TEXT,
  [Quantity] DOUBLE, [Unit] TEXT, [Value in Indian Rupees] DOUBLE, [Value in US Dollar] DOUBLE, [Value in Euro] DOUBLE,
  [Rate in Indian Rupees] DOUBLE, [Rate in US Dollar] DOUBLE, [Rate in Euro] DOUBLE, [Foreign Port] TEXT,
  [Foreign Country] TEXT, [Indian Port] TEXT, [Mode] TEXT, [Parname] TEXT, [Shippers Name] TEXT, [Month] TEXT,
  [Year] TEXT, [Basic Duty] DOUBLE, [Total Duty] DOUBLE, [Total Value with Duty] DOUBLE, [Rate with Duty] DOUBLE);
INSERT INTO [Search1] VALUES
('2021-12-02','10063020','Basmati rice, parboiled',25000,'KGS',2375000,31456.95,27842.91,95,1.26,1.11,'Jebel Ali','United Arab Emirates','Mundra Sea','Sea','Kohinoor Agro Exports Pvt Ltd','Al Noor Foodstuff Trading LLC','December','2021',0,0,2375000,95),
('2021-12-09','10063020','Basmati rice, long grain',18000,'KGS',1818000,24079.47,21313.01,101,1.34,1.18,'Felixstowe','United Kingdom','Nhava Sheva Sea','Sea','Punjab Grains Overseas','Eastway Foods Ltd','December','2021',0,0,1818000,101);
COMMIT;
