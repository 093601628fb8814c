-- Obreza.accdb: month list, regions/countries/ports and the settings the start reads.
BEGIN;
CREATE TABLE [Month] ([ID] INTEGER PRIMARY KEY, [Month] TEXT, [Year] INTEGER, [SERIALMonth] INTEGER,
  [MonthYear] TEXT, [completepath] TEXT);
CREATE TABLE [cRegion] ([ID] INTEGER PRIMARY KEY, [Country] TEXT, [RegionName] TEXT, [iRegionID] INTEGER);
CREATE TABLE [Country] ([ID] INTEGER PRIMARY KEY, [Country] TEXT);
CREATE TABLE [Country_Port_List] ([Country] TEXT);
CREATE TABLE [Ports] ([Ports] TEXT);
CREATE TABLE [Counter] ([ID] INTEGER PRIMARY KEY, [AppOT] DATETIME, [AppCT] DATETIME, [AppOTCount] INTEGER,
  [AppDuration] TEXT);
CREATE TABLE [AppSettings] ([msgState] INTEGER, [Rows] INTEGER);
CREATE TABLE [SummarySettings] ([SummaryState] INTEGER);
CREATE TABLE [ImpField] ([Date] INTEGER, [ItemCode] INTEGER, [ItemDes] INTEGER, [Qty] INTEGER, [Unit] INTEGER,
  [Mode] INTEGER, [Value] INTEGER, [USD] INTEGER, [Euro] INTEGER, [Rate] INTEGER, [RateUSD] INTEGER,
  [RateEURO] INTEGER, [FPort] INTEGER, [Country] INTEGER, [Port] INTEGER, [Party] INTEGER, [Shipper] INTEGER,
  [Month] INTEGER, [Year] INTEGER, [DIP] INTEGER, [TD] INTEGER, [TVWD] INTEGER, [RWD] INTEGER);

-- IDs rise in calendar order; a month's data files are App_Data/Data/E<completepath> and I<completepath>.
INSERT INTO [Month] VALUES
(1,'January',2019,1,'January2019','January2019.accdb'),
(2,'February',2019,2,'February2019','February2019.accdb'),
(3,'March',2019,3,'March2019','March2019.accdb'),
(4,'April',2019,4,'April2019','April2019.accdb'),
(5,'May',2019,5,'May2019','May2019.accdb'),
(6,'June',2019,6,'June2019','June2019.accdb'),
(7,'July',2019,7,'July2019','July2019.accdb'),
(8,'August',2019,8,'August2019','August2019.accdb'),
(9,'September',2019,9,'September2019','September2019.accdb'),
(10,'October',2019,10,'October2019','October2019.accdb'),
(11,'November',2019,11,'November2019','November2019.accdb'),
(12,'December',2019,12,'December2019','December2019.accdb'),
(13,'January',2020,1,'January2020','January2020.accdb'),
(14,'February',2020,2,'February2020','February2020.accdb'),
(15,'March',2020,3,'March2020','March2020.accdb'),
(16,'April',2020,4,'April2020','April2020.accdb'),
(17,'May',2020,5,'May2020','May2020.accdb'),
(18,'June',2020,6,'June2020','June2020.accdb'),
(19,'July',2020,7,'July2020','July2020.accdb'),
(20,'August',2020,8,'August2020','August2020.accdb'),
(21,'September',2020,9,'September2020','September2020.accdb'),
(22,'October',2020,10,'October2020','October2020.accdb'),
(23,'November',2020,11,'November2020','November2020.accdb'),
(24,'December',2020,12,'December2020','December2020.accdb'),
(25,'January',2021,1,'January2021','January2021.accdb'),
(26,'February',2021,2,'February2021','February2021.accdb'),
(27,'March',2021,3,'March2021','March2021.accdb'),
(28,'April',2021,4,'April2021','April2021.accdb'),
(29,'May',2021,5,'May2021','May2021.accdb'),
(30,'June',2021,6,'June2021','June2021.accdb'),
(31,'July',2021,7,'July2021','July2021.accdb'),
(32,'August',2021,8,'August2021','August2021.accdb'),
(33,'September',2021,9,'September2021','September2021.accdb'),
(34,'October',2021,10,'October2021','October2021.accdb'),
(35,'November',2021,11,'November2021','November2021.accdb'),
(36,'December',2021,12,'December2021','December2021.accdb');

INSERT INTO [cRegion] VALUES
(1,'China','Asia',1),
(2,'Japan','Asia',1),
(3,'Singapore','Asia',1),
(4,'United Arab Emirates','Middle East',2),
(5,'Germany','Europe',3),
(6,'United Kingdom','Europe',3),
(7,'United States','North America',4),
(8,'Australia','Oceania',5);
INSERT INTO [Country] SELECT [ID], [Country] FROM [cRegion];
INSERT INTO [Country_Port_List] SELECT [Country] FROM [cRegion];
INSERT INTO [Ports] VALUES ('Chennai Sea'),('Delhi Air'),('ICD Tughlakabad'),('Mumbai Air'),('Mundra Sea'),
  ('Nhava Sheva Sea');

INSERT INTO [Counter] VALUES (1,'2021-12-31 09:00:00','2021-12-31 09:30:00',1,'1800');
INSERT INTO [AppSettings] VALUES (1,1000);
INSERT INTO [SummarySettings] VALUES (1);
INSERT INTO [ImpField] VALUES (1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1);
COMMIT;
