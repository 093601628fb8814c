-- ITC-HS.accdb: ITC HS codes and item descriptions for the code and product boxes.
BEGIN;
CREATE TABLE [ChapterDetails] ([Obreza Code] TEXT, [Description] TEXT);
CREATE TABLE [Items] ([ItemDescription] TEXT);
INSERT INTO [ChapterDetails] VALUES
('09041120','Pepper, black, garbled'),
('09103030','Turmeric, powder'),
('10063020','Rice, basmati'),
('27090000','Petroleum oils, crude'),
('29242990','Cyclic amides, other'),
('30049099','Medicaments in doses, other'),
('52051210','Cotton yarn, single, combed'),
('61091000','T-shirts of cotton, knitted'),
('71081200','Gold, unwrought, non-monetary'),
('71131910','Gold jewellery, set with stones'),
('84713010','Portable computers (laptops)'),
('85171290','Telephones for cellular networks, other'),
('87032291','Motor cars, petrol, 1000-1500 cc');
INSERT INTO [Items] VALUES ('Basmati rice'),('Black pepper'),('Cotton yarn'),('Crude petroleum oil'),
  ('Gold bars'),('Gold jewellery'),('Laptop computers'),('Mobile phones'),('Motor car'),
  ('Organic chemical'),('Paracetamol tablets'),('T-shirts of cotton'),('Turmeric powder');
COMMIT;
