-- Imports of December 2021 (Month row completepath 'December2021.accdb'), table ImportDecember2021.
-- The last 19 columns hold the rupee rate of each currency the currency box offers.
BEGIN;
CREATE TABLE [ImportDecember2021] ([Date] DATETIME, [ItemNo] TEXT, [ItemDes] TEXT, [Qty] DOUBLE, [Unit] TEXT,
  [Value(INR)] DOUBLE, [Value($USD)] DOUBLE, [Value(€Euro)] DOUBLE, [Rate(INR)] DOUBLE, [Rate($USD)] DOUBLE,
  [Rate(€Euro)] DOUBLE, [FPort] TEXT, [CountName] TEXT, [Port] TEXT, [Mode] TEXT, [Parname] TEXT,
  [Shippers Name] TEXT, [Month] TEXT, [Year] TEXT, [Duty] DOUBLE, [Total Duty] DOUBLE,
  [Total Value with Duty] DOUBLE, [Rate with Duty] DOUBLE,
  [AUSD] DOUBLE, [BAHAR] DOUBLE, [CAND] DOUBLE, [DANKRO] DOUBLE, [EURO] DOUBLE, [HKD] DOUBLE, [NORKRO] DOUBLE,
  [BRPOUND] DOUBLE, [SWEKRO] DOUBLE, [SWIFRA] DOUBLE, [SINGD] DOUBLE, [USD] DOUBLE, [JAPYEN] DOUBLE, [KENS] DOUBLE,
  [KUWD] DOUBLE, [NEWD] DOUBLE, [SARAND] DOUBLE, [SARIYAL] DOUBLE, [UAED] DOUBLE);
INSERT INTO [ImportDecember2021] ([Date], [ItemNo], [ItemDes], [Qty], [Unit], [Value(INR)], [FPort],
  [CountName], [Port], [Mode], [Parname], [Shippers Name], [Duty]) VALUES
('2021-12-03','84713010','Laptop computers, 14 inch',500,'NOS',20000000,'Shenzhen','China','Delhi Air','Air','Nehru Place Computers Pvt Ltd','Shenzhen Bright Tech Co Ltd',0),
('2021-12-07','85171290','Mobile phones, smart',2000,'NOS',24000000,'Singapore','Singapore','Chennai Sea','Sea','Ritchie Street Mobiles','Lion City Telecom Pte Ltd',20),
('2021-12-11','27090000','Crude petroleum oil',5000,'MTS',275000000,'Jebel Ali','United Arab Emirates','Mundra Sea','Sea','Kutch Refineries Ltd','Gulf Crude Marketing FZE',5),
('2021-12-16','29242990','Organic chemical intermediate',10000,'KGS',8500000,'Hamburg','Germany','Nhava Sheva Sea','Sea','Vapi Fine Chemicals','Rheinchem Handels GmbH',7.5),
('2021-12-18','71081200','Gold bars, 995 purity',10,'KGS',48000000,'Dubai Airport','United Arab Emirates','Mumbai Air','Air','Bhuleshwar Bullion Pvt Ltd','Desert Gold Refinery DMCC',7.5),
('2021-12-21','84713010','Laptop computers, 15.6 inch',300,'NOS',13500000,'Tokyo','Japan','ICD Tughlakabad','ICD','Okhla Systems Pvt Ltd','Hinode Electronics KK',0),
('2021-12-28','85171290','Mobile phones, feature',5000,'NOS',5000000,'Shanghai','China','Delhi Air','Air','Gaffar Market Traders','Pudong Mobile Devices Co',20);
UPDATE [ImportDecember2021] SET [Month] = 'December', [Year] = '2021',
  [AUSD] = 54.1, [BAHAR] = 200.9, [CAND] = 59.0, [DANKRO] = 11.5, [EURO] = 85.3, [HKD] = 9.7, [NORKRO] = 8.5,
  [BRPOUND] = 100.3, [SWEKRO] = 8.3, [SWIFRA] = 82.0, [SINGD] = 55.5, [USD] = 75.5, [JAPYEN] = 0.66,
  [KENS] = 0.67, [KUWD] = 249.6, [NEWD] = 51.4, [SARAND] = 4.8, [SARIYAL] = 20.1, [UAED] = 20.6;
UPDATE [ImportDecember2021] SET [Value($USD)] = round([Value(INR)] / [USD], 2),
  [Value(€Euro)] = round([Value(INR)] / [EURO], 2), [Rate(INR)] = round([Value(INR)] / [Qty], 2),
  [Rate($USD)] = round([Value(INR)] / [Qty] / [USD], 2), [Rate(€Euro)] = round([Value(INR)] / [Qty] / [EURO], 2),
  [Total Duty] = round([Value(INR)] * [Duty] * 1.1 / 100, 2);
UPDATE [ImportDecember2021] SET [Total Value with Duty] = [Value(INR)] + [Total Duty],
  [Rate with Duty] = round(([Value(INR)] + [Total Duty]) / [Qty], 2);
COMMIT;
