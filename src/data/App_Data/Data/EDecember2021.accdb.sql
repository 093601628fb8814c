-- Exports of December 2021 (Month row completepath 'December2021.accdb'), table ExportDecember2021.
-- The last 19 columns hold the rupee rate of each currency the currency box offers.
BEGIN;
CREATE TABLE [ExportDecember2021] ([Date] DATETIME, [ItemNo] TEXT, [ItemDes] TEXT, [Qty] DOUBLE, [Unit] TEXT,
  [Value(INR)] DOUBLE, [Value($USD)] DOUBLE, [Value(€Euro)] DOUBLE, [Rate(INR)] DOUBLE, [Rate($USD)] DOUBLE,
  [Rate(€Euro)] DOUBLE, [FPort] TEXT, [CountName] TEXT, [Port] TEXT, [Mode] TEXT, [Parname] TEXT,
  [Shippers Name] TEXT, [Month] TEXT, [Year] TEXT, [Duty] DOUBLE, [Total Duty] DOUBLE,
  [Total Value with Duty] DOUBLE, [Rate with Duty] DOUBLE,
  [AUSD] DOUBLE, [BAHAR] DOUBLE, [CAND] DOUBLE, [DANKRO] DOUBLE, [EURO] DOUBLE, [HKD] DOUBLE, [NORKRO] DOUBLE,
  [BRPOUND] DOUBLE, [SWEKRO] DOUBLE, [SWIFRA] DOUBLE, [SINGD] DOUBLE, [USD] DOUBLE, [JAPYEN] DOUBLE, [KENS] DOUBLE,
  [KUWD] DOUBLE, [NEWD] DOUBLE, [SARAND] DOUBLE, [SARIYAL] DOUBLE, [UAED] DOUBLE);
INSERT INTO [ExportDecember2021] ([Date], [ItemNo], [ItemDes], [Qty], [Unit], [Value(INR)], [FPort],
  [CountName], [Port], [Mode], [Parname], [Shippers Name], [Duty]) VALUES
('2021-12-02','10063020','Basmati rice, parboiled',25000,'KGS',2375000,'Jebel Ali','United Arab Emirates','Mundra Sea','Sea','Kohinoor Agro Exports Pvt Ltd','Al Noor Foodstuff Trading LLC',0),
('2021-12-06','61091000','T-shirts of cotton, knitted',12000,'NOS',2160000,'New York','United States','Nhava Sheva Sea','Sea','Tirupur Knit Garments','Brightline Apparel Inc',0),
('2021-12-09','10063020','Basmati rice, long grain',18000,'KGS',1818000,'Felixstowe','United Kingdom','Nhava Sheva Sea','Sea','Punjab Grains Overseas','Eastway Foods Ltd',0),
('2021-12-10','30049099','Paracetamol tablets 500 mg',400000,'NOS',1200000,'London Heathrow','United Kingdom','Mumbai Air','Air','Sahyadri Pharma Ltd','Medway Healthcare Ltd',0),
('2021-12-14','09103030','Turmeric powder',8000,'KGS',1040000,'Los Angeles','United States','Chennai Sea','Sea','Erode Spice Traders','Golden Spoon Foods LLC',0),
('2021-12-15','52051210','Cotton yarn, combed, 40s count',20000,'KGS',5400000,'Shanghai','China','Chennai Sea','Sea','Coimbatore Spinning Mills','Jiangsu Textile Import Co',0),
('2021-12-20','71131910','Gold jewellery, studded',5,'KGS',26500000,'Dubai Airport','United Arab Emirates','Mumbai Air','Air','Zaveri Bazaar Ornaments','Al Mas Jewellers LLC',0),
('2021-12-22','09041120','Black pepper, garbled',6000,'KGS',3300000,'Hamburg','Germany','ICD Tughlakabad','ICD','Malabar Spice Exports','Hansa Gewuerz GmbH',0),
('2021-12-27','87032291','Motor car, petrol, 1197 cc',40,'NOS',22000000,'Sydney','Australia','Chennai Sea','Sea','Oragadam Motors Pvt Ltd','Southern Cross Autos Pty Ltd',0),
('2021-12-29','61091000','T-shirts of cotton, printed',5000,'NOS',950000,'Tokyo','Japan','Delhi Air','Air','Noida Fashion Exports','Sakura Retail KK',0);
UPDATE [ExportDecember2021] SET [Month] = 'December', [Year] = '2021',
  [AUSD] = 54.1, [BAHAR] = 200.9, [CAND] = 59.0, [DANKRO] = 11.5, [EURO] = 85.3, [HKD] = 9.7, [NORKRO] = 8.5,
  [BRPOUND] = 100.3, [SWEKRO] = 8.3, [SWIFRA] = 82.0, [SINGD] = 55.5, [USD] = 75.5, [JAPYEN] = 0.66,
  [KENS] = 0.67, [KUWD] = 249.6, [NEWD] = 51.4, [SARAND] = 4.8, [SARIYAL] = 20.1, [UAED] = 20.6;
UPDATE [ExportDecember2021] SET [Value($USD)] = round([Value(INR)] / [USD], 2),
  [Value(€Euro)] = round([Value(INR)] / [EURO], 2), [Rate(INR)] = round([Value(INR)] / [Qty], 2),
  [Rate($USD)] = round([Value(INR)] / [Qty] / [USD], 2), [Rate(€Euro)] = round([Value(INR)] / [Qty] / [EURO], 2),
  [Total Duty] = round([Value(INR)] * [Duty] * 1.1 / 100, 2);
UPDATE [ExportDecember2021] SET [Total Value with Duty] = [Value(INR)] + [Total Duty],
  [Rate with Duty] = round(([Value(INR)] + [Total Duty]) / [Qty], 2);
COMMIT;
