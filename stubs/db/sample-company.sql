-- Sample company "Sample Company" for the database stand-in (stubs/db/schema.sql): Canadian dollars,
-- accrual basis, fiscal year 2024. Every document, receipt and payment has its journal entry, so the
-- receivable and payable ledgers agree with the linked accounts' balances.

INSERT INTO tCompany VALUES (1, 'Sample Company', '100 King Street West', 'Suite 400', 'Toronto', 8, 'Canada',
  'M5X 1A9', '416-555-0100', '416-555-0101', '416-555-0102', '123456789RT0001', 1,
  '2024-01-01', '2024-12-31', '2023-01-01', '2023-12-31', 'CAD', '2022-01-01', '2024-06-30', '2024-06-30',
  1, 1, 1, 1, 1);
INSERT INTO tCompOth VALUES (4, 0, 0, 0, 1, 0);
INSERT INTO tFileVer VALUES (2024, 1, 1, 'Release 2024.1', 0);
INSERT INTO tHistSet VALUES (1, '2022-01-01', '2022-12-31', 'Fiscal 2022');
INSERT INTO tUser VALUES ('sysadmin', 1), ('clerk', 0);
-- Database logins of the company users.
CREATE OR REPLACE USER 'sysadmin'@'%' IDENTIFIED BY 'Sample50';
GRANT SELECT ON simply.* TO 'sysadmin'@'%';
CREATE OR REPLACE USER 'clerk'@'%' IDENTIFIED BY 'Clerk50';
GRANT SELECT ON simply.* TO 'clerk'@'%';

INSERT INTO tAcctRng VALUES (1, 1000, 1999), (2, 2000, 2999), (3, 3000, 3999), (4, 4000, 4999), (5, 5000, 5999);

INSERT INTO tAccount VALUES
 (1060, 1, 'Chequing Bank Account', 'Compte de chèques', 0, 'G', 1, 0, 0, 0, 1, 2, 0, 'Main operating account', 'CAD', 'Toronto Main', '00012', '1234567', 'First Canadian Bank', '1002', 10000.00, 0),
 (1200, 2, 'Accounts Receivable', 'Comptes clients', 0, 'G', 1, 0, 0, 0, 0, 4, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '1060', 0, 0),
 (1220, 3, 'Prepaid Expenses', 'Frais payés d''avance', 0, 'G', 1, 0, 0, 0, 0, 7, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '1484', 0, 0),
 (1520, 4, 'Inventory', 'Stocks', 0, 'G', 1, 0, 1, 0, 0, 6, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '1121', 0, 0),
 (1820, 5, 'Office Equipment', 'Matériel de bureau', 0, 'G', 1, 0, 0, 0, 0, 8, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '1787', 2000.00, 0),
 (2100, 6, 'Accounts Payable', 'Comptes fournisseurs', 0, 'G', 1, 0, 0, 0, 0, 4, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '2621', 0, 0),
 (2220, 7, 'Customer Deposits', 'Dépôts de clients', 0, 'G', 1, 0, 0, 0, 0, 7, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '2680', 0, 0),
 (2310, 8, 'GST Charged on Sales', 'TPS perçue', 0, 'G', 1, 0, 0, 0, 0, 20, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '2680', 0, 0),
 (2315, 9, 'GST Paid on Purchases', 'TPS payée', 0, 'G', 1, 0, 0, 0, 0, 20, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '2680', 0, 0),
 (2320, 10, 'PST Payable', 'TVP à payer', 0, 'G', 1, 0, 0, 0, 0, 20, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '2680', 0, 0),
 (3560, 11, 'Share Capital', 'Capital-actions', 0, 'G', 1, 0, 0, 0, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '3500', 10000.00, 0),
 (3600, 12, 'Retained Earnings', 'Bénéfices non répartis', 0, 'X', 1, 0, 0, 0, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '3600', 2000.00, 0),
 (4020, 13, 'Sales', 'Ventes', 0, 'G', 1, 0, 0, 1, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '8000', 0, 0),
 (4100, 14, 'Freight Revenue', 'Revenus de transport', 0, 'G', 0, 0, 0, 0, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '8000', 0, 0),
 (4200, 15, 'Sales Discounts', 'Escomptes sur ventes', 0, 'G', 0, 0, 0, 0, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '8000', 0, 0),
 (5010, 16, 'Cost of Goods Sold', 'Coût des marchandises vendues', 0, 'G', 1, 0, 0, 0, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '8518', 0, 0),
 (5200, 17, 'Purchase Discounts', 'Escomptes sur achats', 0, 'G', 0, 0, 0, 0, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '8518', 0, 0),
 (5300, 18, 'Freight Expense', 'Frais de transport', 0, 'G', 1, 0, 0, 0, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '9275', 0, 0),
 (5400, 19, 'Bank Charges', 'Frais bancaires', 0, 'G', 1, 0, 0, 0, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '8715', 0, 0),
 (5450, 20, 'Interest Expense', 'Intérêts', 0, 'G', 0, 0, 0, 0, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '8710', 0, 0),
 (5500, 21, 'Exchange Gain/Loss', 'Gain/perte de change', 0, 'G', 0, 0, 0, 0, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '8231', 0, 0),
 (5690, 22, 'Office Supplies', 'Fournitures de bureau', 0, 'G', 1, 0, 0, 1, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '8811', 0, 0),
 (5790, 23, 'Rent', 'Loyer', 0, 'G', 1, 0, 0, 0, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '8910', 0, 0),
 (5800, 24, 'Inventory Adjustment', 'Ajustement des stocks', 0, 'G', 1, 0, 0, 0, 0, 0, 0, NULL, 'CAD', NULL, NULL, NULL, NULL, '8518', 0, 0),
 (5990, 25, 'Old Expenses', 'Anciennes dépenses', 1, 'G', 0, 0, 0, 0, 0, 0, 0, 'No longer used', 'CAD', NULL, NULL, NULL, NULL, '9270', 0, 0);

INSERT INTO tLinkAcc VALUES (1060, 1060, 1200, 2100, 2220, 1220, 4100, 5300, 5400, 5450, 5500, 5200,
  4020, 4200, 5800, 3600, 5300, 1060, 5400, 5800, 5800);

INSERT INTO tDept VALUES (1, 'TOR', 'Toronto', 'Toronto'), (2, 'VAN', 'Vancouver', 'Vancouver');

INSERT INTO tPrcList VALUES (1, 1, 0, 'Regular', 'Régulier'), (2, 1, 0, 'Preferred', 'Préférentiel'), (3, 1, 1, 'Web Price', 'Prix Web');

INSERT INTO tTaxAuth VALUES
 (1, 1, 1, 'GST', 'TPS', '123456789RT0001', 0, 0, 1, 2310, 2315),
 (2, 1, 1, 'PST', 'TVP', 'PST-1234-5678', 1, 0, 0, 2320, 0);
INSERT INTO tTaxCode VALUES (1, 'G', 'GST @ 5%', 1, 1), (2, 'GP', 'GST @ 5%, PST @ 7%', 1, 1), (3, 'E', 'Exempt', 1, 1);
INSERT INTO tTaxCodeD VALUES
 (1, 1, 1, 1, 5.0000, 0, 1, 0),
 (2, 1, 1, 1, 5.0000, 0, 1, 0), (2, 2, 1, 1, 7.0000, 0, 0, 0),
 (3, 1, 1, 1, 0.0000, 0, 0, 2);

INSERT INTO tCustomr VALUES
 (1, 'Maple Leaf Traders', 'Anne Tremblay', '25 Queen Street East', NULL, 'Toronto', 'ON', 'Canada', 1, 'M5C 1R5',
  '416-555-0200', NULL, '416-555-0201', 'www.mapleleaftraders.example', 'anne@mapleleaftraders.example', '2021-03-01',
  0, 4020, 315.00, 'CAD', 2.0000, 10, 30, 1, 'Key account', NULL, NULL, NULL, NULL, 'Prefers email invoices', '2024-06-10', 0, 5000.00, 1),
 (2, 'Northern Lights Inc.', 'Ben Okafor', '800 Granville Street', 'Floor 3', 'Vancouver', 'BC', 'Canada', 2, 'V6Z 1K3',
  '604-555-0300', '604-555-0301', NULL, NULL, 'ben@northernlights.example', '2022-07-15',
  0, 4020, 360.50, 'CAD', 0, 0, 30, 2, NULL, NULL, NULL, NULL, NULL, NULL, '2024-04-20', 0, 10000.00, 2),
 (3, 'Old Customer Ltd', 'Carl Young', '1 Elm Road', NULL, 'Ottawa', 'ON', 'Canada', 1, 'K1A 0B1',
  '613-555-0400', NULL, NULL, NULL, NULL, '2015-01-10',
  1, 4020, 0, 'CAD', 0, 0, 30, NULL, NULL, NULL, NULL, NULL, NULL, 'Closed account', NULL, 0, 0, 1);

INSERT INTO tVendor VALUES
 (1, 'Great Lakes Supply', 'Dana Smith', '55 Lakeshore Blvd', NULL, 'Mississauga', 'ON', 'Canada', 1, 'L5G 1C9',
  '905-555-0500', NULL, '905-555-0501', 'www.greatlakessupply.example', 'orders@greatlakessupply.example', '2020-05-01',
  0, 1520, 640.50, 'CAD', 1.0000, 10, 30, 1, NULL, NULL, NULL, NULL, NULL, NULL, '2024-06-15', 'BN 987654321', 630, 630, 0, 0),
 (2, 'Prairie Office Products', 'Eli Wong', '300 Portage Avenue', NULL, 'Winnipeg', 'MB', 'Canada', 1, 'R3C 0C4',
  '204-555-0600', NULL, NULL, NULL, 'sales@prairieoffice.example', '2019-09-09',
  0, 5690, 1186.50, 'CAD', 0, 0, 30, 1, NULL, NULL, NULL, NULL, NULL, NULL, '2024-03-20', NULL, 1050, 1050, 0, 0),
 (3, 'Receiver General for Canada', NULL, '875 Heron Road', NULL, 'Ottawa', 'ON', 'Canada', 3, 'K1A 1B1',
  '800-555-0700', NULL, NULL, NULL, NULL, '2019-01-01',
  0, 2310, 100.00, 'CAD', 0, 0, 0, NULL, NULL, NULL, NULL, NULL, NULL, 'Tax remittances', NULL, NULL, 100, 100, 0, 0),
 (4, 'Former Vendor Co.', NULL, '9 Bay Street', NULL, 'Toronto', 'ON', 'Canada', 1, 'M5J 2R8',
  '416-555-0800', NULL, NULL, NULL, NULL, '2016-02-02',
  1, 5690, 0, 'CAD', 0, 0, 30, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 0, 0, 0);

INSERT INTO tInvCat VALUES (1, 'Hardware', 'Quincaillerie'), (2, 'Services', 'Services');
INSERT INTO tInvent VALUES
 (1, 'Widget', 'Gadget standard', 'WID-100', 0, 0, 7.0000, 420.00, 1520, 4020, 5010, 0, 2.0000, 0, 1, 'Each', 'Unité', 1, 'GL-W100',
  'Blue', NULL, NULL, NULL, NULL, 'Standard widget, blue', 'Gadget standard, bleu'),
 (2, 'Gadget', 'Bidule', 'GAD-200', 0, 0, 4.0000, 600.00, 1520, 4020, 5010, 0, 1.0000, 0, 1, 'Each', 'Unité', 1, 'GL-G200',
  NULL, NULL, NULL, NULL, NULL, 'Deluxe gadget', 'Bidule de luxe'),
 (3, 'Installation', 'Installation', 'SRV-300', 0, 1, 0, 0, 0, 4020, 5010, 0, 0, 0, 2, 'Hour', 'Heure', NULL, NULL,
  NULL, NULL, NULL, NULL, NULL, 'On-site installation per hour', 'Installation sur place, à l''heure'),
 (4, 'Old Part', 'Ancienne pièce', 'OLD-400', 1, 0, 0, 0, 1520, 4020, 5010, 0, 0, 0, 1, 'Each', 'Unité', NULL, NULL,
  NULL, NULL, NULL, NULL, NULL, NULL, NULL);
INSERT INTO tInvPrc VALUES
 (1, 'CAD', 1, 1, 100.0000), (1, 'CAD', 2, 1, 90.0000), (1, 'CAD', 3, 0, 100.0000),
 (2, 'CAD', 1, 1, 250.0000), (2, 'CAD', 2, 1, 225.0000), (2, 'CAD', 3, 0, 250.0000),
 (3, 'CAD', 1, 1, 100.0000), (3, 'CAD', 2, 1, 95.0000), (3, 'CAD', 3, 0, 100.0000),
 (4, 'CAD', 1, 1, 10.0000), (4, 'CAD', 2, 0, 10.0000), (4, 'CAD', 3, 0, 10.0000);
INSERT INTO tInvLoc VALUES
 (1, 1, 7, 420, 2, 60, 0, '2024-01-20', '2024-01-20 10:15:00'),
 (2, 1, 4, 600, 1, 150, 0, '2024-06-15', '2024-06-15 14:30:00'),
 (4, 1, 0, 0, 0, 8, 0, '2018-03-03', '2018-03-03 09:00:00');

INSERT INTO tEmp VALUES
 (1, 'Fiona Gallagher', 'fiona@samplecompany.example', '2019-04-01', 0, 'Office Manager', 8, '1985-02-14', 'F', '416-555-0900', NULL,
  '12 Spadina Avenue', NULL, 'Toronto', 'ON', 'M5V 2H8', 'Canada', 0, NULL, 26000.00),
 (2, 'George Patel', 'george@samplecompany.example', '2021-09-15', 0, 'Sales Representative', 8, '1990-07-30', 'M', '416-555-0901', '416-555-0902',
  '77 Bloor Street West', 'Apt 5', 'Toronto', 'ON', 'M5S 1M2', 'Canada', 0, NULL, 24000.00),
 (3, 'Hannah Lee', 'hannah@samplecompany.example', '2022-01-10', 1, 'Installer', 1, '1995-11-05', 'F', '604-555-0903', NULL,
  '450 Robson Street', NULL, 'Vancouver', 'BC', 'V6B 2B5', 'Canada', 0, NULL, 12500.00),
 (4, 'Ivan Kowalski', NULL, '2018-02-01', 0, 'Warehouse Clerk', 8, '1970-01-20', 'M', '416-555-0904', NULL,
  '3 Front Street', NULL, 'Toronto', 'ON', 'M5J 1E6', 'Canada', 1, '2023-08-31', 0);

-- Documents
INSERT INTO tInvHdr VALUES
 (1, 1, 1, '2024-02-10', 'SI-1001', NULL, NULL, 0, 101, 210.00, 0, 0, 0, 2.0000, 0, 0, 'CAD', 30, 'Thank you for your business', 0, 0, 0, 0, 0, 0, 0,
  'Maple Leaf Traders', NULL, '25 Queen Street East', 'Toronto, ON M5C 1R5', NULL, NULL),
 (2, 1, 2, '2024-03-15', 'SI-1002', NULL, NULL, 0, 103, 392.00, 0, 0, 0, 0, 0, 0, 'CAD', 30, NULL, 1, 0, 0, 0, 0, 0, 0,
  'Northern Lights Inc.', NULL, '800 Granville Street', 'Floor 3', 'Vancouver, BC V6Z 1K3', NULL),
 (3, 2, 2, '2024-04-10', 'SC-2001', NULL, NULL, 0, 105, -52.50, 0, 0, 0, 0, 0, 0, 'CAD', 30, 'Damaged widget returned', 0, 0, 0, 0, 0, 0, 0,
  NULL, NULL, NULL, NULL, NULL, NULL),
 (4, 3, 2, '2024-04-20', 'SD-3001', NULL, NULL, 0, 106, 21.00, 0, 0, 0, 0, 0, 0, 'CAD', 30, 'Extra handling', 0, 0, 0, 0, 0, 0, 0,
  NULL, NULL, NULL, NULL, NULL, NULL),
 (5, 1, 1, '2024-06-10', 'SI-1003', NULL, NULL, 0, 108, 105.00, 0, 10, 100.00, 0, 0, 0, 'CAD', 30, NULL, 0, 0, 0, 0, 0, 0, 0,
  'Maple Leaf Traders', NULL, '25 Queen Street East', 'Toronto, ON M5C 1R5', NULL, NULL),
 (6, 4, 2, '2024-06-20', 'DO-4001', NULL, NULL, 0, 0, 250.00, 0, 0, 0, 0, 0, 0, 'CAD', 30, 'Delivered, to be invoiced', 0, 0, 0, 0, 0, 0, 0,
  'Northern Lights Inc.', NULL, '800 Granville Street', NULL, NULL, NULL),
 (11, 11, 1, '2024-01-20', 'PI-501', NULL, NULL, 0, 201, 630.00, 0, 0, 0, 0, 0, 0, 'CAD', 30, NULL, 0, 0, 0, 0, 0, 0, 0,
  NULL, NULL, NULL, NULL, NULL, NULL),
 (12, 11, 2, '2024-03-10', 'PI-502', NULL, NULL, 0, 203, 157.50, 0, 0, 0, 0, 0, 0, 'CAD', 30, 'Office supplies', 0, 0, 0, 0, 0, 0, 0,
  NULL, NULL, NULL, NULL, NULL, NULL),
 (13, 12, 2, '2024-03-20', 'PC-601', NULL, NULL, 0, 204, -21.00, 0, 0, 0, 0, 0, 0, 'CAD', 30, 'Returned paper', 0, 0, 0, 0, 0, 0, 0,
  NULL, NULL, NULL, NULL, NULL, NULL),
 (14, 13, 1, '2024-04-05', 'PD-701', NULL, NULL, 0, 205, 10.50, 0, 0, 0, 0, 0, 0, 'CAD', 30, 'Freight charge', 0, 0, 0, 0, 0, 0, 0,
  NULL, NULL, NULL, NULL, NULL, NULL),
 (15, 14, 1, '2024-06-15', 'GRN-801', NULL, NULL, 0, 0, 750.00, 0, 0, 0, 0, 0, 0, 'CAD', 30, 'Received, awaiting invoice', 0, 0, 0, 0, 0, 0, 0,
  NULL, NULL, NULL, NULL, NULL, NULL),
 (20, 20, 2, '2024-02-28', 'OP-901', NULL, '1001', 1001, 208, 1050.00, 1, 0, 0, 0, 0, 1060, 'CAD', 0, 'February rent', 0, 0, 0, 0, 0, 0, 0,
  NULL, NULL, NULL, NULL, NULL, NULL);

INSERT INTO tInvLine VALUES
 (1, 1, 'WID-100', 'Widget', 1, 0, 4020, 2, 1, 1, 100, 100, 200.00, 120.00, 120.00, 1, 10.00, 1, 0, 200.00, 0, 0),
 (2, 1, 'GAD-200', 'Gadget', 2, 0, 4020, 1, 1, 1, 250, 250, 250.00, 150.00, 150.00, 2, 30.00, 1, 0, 250.00, 0, 0),
 (2, 2, 'SRV-300', 'Installation', 3, 0, 4020, 1, 1, 1, 100, 100, 100.00, 0, 0, 2, 12.00, 1, 0, 100.00, 0, 0),
 (3, 1, 'WID-100', 'Widget returned', 1, 0, 4020, -1, 1, 1, 50, 100, -50.00, -30.00, -30.00, 1, -2.50, 1, 0, -50.00, 0, 0),
 (4, 1, NULL, 'Handling charge', 0, 0, 4020, 1, 1, 1, 20, 20, 20.00, 0, 0, 1, 1.00, 1, 0, 20.00, 0, 0),
 (5, 1, 'WID-100', 'Widget', 1, 0, 4020, 1, 1, 1, 100, 100, 100.00, 60.00, 60.00, 1, 5.00, 1, 0, 100.00, 0, 0),
 (6, 1, 'GAD-200', 'Gadget', 2, 0, 4020, 1, 1, 1, 250, 250, 250.00, 150.00, 150.00, 2, 0, 1, 0, 250.00, 0, 0),
 (11, 1, 'WID-100', 'Widget', 1, 0, 1520, 10, 1, 1, 60, 60, 600.00, 600.00, 600.00, 1, 30.00, 1, 0, 0, 0, 0),
 (12, 1, NULL, 'Printer paper and toner', 0, 0, 5690, 1, 1, 1, 150, 150, 150.00, 0, 0, 1, 7.50, 1, 0, 0, 0, 0),
 (13, 1, NULL, 'Printer paper returned', 0, 0, 5690, -1, 1, 1, 20, 20, -20.00, 0, 0, 1, -1.00, 1, 0, 0, 0, 0),
 (14, 1, NULL, 'Freight', 0, 0, 5300, 1, 1, 1, 10, 10, 10.00, 0, 0, 1, 0.50, 1, 1, 0, 0, 0),
 (15, 1, 'GAD-200', 'Gadget', 2, 0, 1520, 5, 1, 1, 150, 150, 750.00, 750.00, 750.00, 3, 0, 1, 0, 0, 0, 0),
 (20, 1, NULL, 'Rent for February', 0, 0, 5790, 1, 1, 1, 1000, 1000, 1000.00, 0, 0, 1, 50.00, 1, 0, 0, 0, 0);

INSERT INTO tInvTaxD VALUES
 (1, 1, 1, 10.00, 0, 0),
 (2, 1, 1, 12.50, 0, 0), (2, 1, 2, 17.50, 0, 0), (2, 2, 1, 5.00, 0, 0), (2, 2, 2, 7.00, 0, 0),
 (3, 1, 1, -2.50, 0, 0), (4, 1, 1, 1.00, 0, 0), (5, 1, 1, 5.00, 0, 0),
 (11, 1, 1, 30.00, 0, 0), (12, 1, 1, 7.50, 0, 0), (13, 1, 1, -1.00, 0, 0), (14, 1, 1, 0.50, 0, 0),
 (20, 1, 1, 50.00, 0, 0);
INSERT INTO tInvTaxT VALUES
 (1, 1, 10.00, 0), (2, 1, 17.50, 0), (2, 2, 24.50, 24.50), (3, 1, -2.50, 0), (4, 1, 1.00, 0), (5, 1, 5.00, 0),
 (11, 1, 30.00, 0), (12, 1, 7.50, 0), (13, 1, -1.00, 0), (14, 1, 0.50, 0), (20, 1, 50.00, 0);

-- Receipts (nSide 0) and payments (nSide 1)
INSERT INTO tCheque VALUES
 (1, 0, 1, '2024-03-01', 1, 0, 1, 'R-1', '5521', 1060, 'CAD', 210.00, 102),
 (2, 0, 2, '2024-04-01', 10000, 0, 1, 'R-2', 'EFT-88', 1060, 'CAD', 200.00, 104),
 (3, 0, 1, '2024-05-20', 2, 0, 1, 'D-1', 'VISA', 1060, 'CAD', 100.00, 107),
 (1001, 1, 2, '2024-02-28', 1, 0, 1, 'OP-901', '1001', 1060, 'CAD', 1050.00, 208),
 (1002, 1, 1, '2024-02-15', 1, 0, 1, 'P-1', '1002', 1060, 'CAD', 630.00, 202),
 (1003, 1, 1, '2024-06-01', 1, 0, 1, 'PP-1', '1003', 1060, 'CAD', 300.00, 206),
 (1004, 1, 3, '2024-04-30', 1, 0, 1, 'RM-1', '1004', 1060, 'CAD', 100.00, 207);

-- Receivable ledger (nSide 0) and payable ledger (nSide 1)
INSERT INTO tVCTran VALUES
 (1, 0, 1, 0, 'SI-1001', '2024-02-10', 200.00, 1, 'CAD'),
 (2, 0, 2, 0, 'SI-1002', '2024-03-15', 350.00, 2, 'CAD'),
 (3, 0, 2, 0, 'SC-2001', '2024-04-10', 0, 3, 'CAD'),
 (4, 0, 2, 0, 'SD-3001', '2024-04-20', 20.00, 4, 'CAD'),
 (5, 0, 1, 4, 'D-1', '2024-05-20', 0, 0, 'CAD'),
 (6, 0, 1, 0, 'SI-1003', '2024-06-10', 100.00, 5, 'CAD'),
 (11, 1, 1, 0, 'PI-501', '2024-01-20', 600.00, 11, 'CAD'),
 (12, 1, 2, 0, 'PI-502', '2024-03-10', 150.00, 12, 'CAD'),
 (13, 1, 2, 0, 'PC-601', '2024-03-20', 0, 13, 'CAD'),
 (14, 1, 1, 0, 'PD-701', '2024-04-05', 10.00, 14, 'CAD'),
 (15, 1, 1, 4, 'PP-1', '2024-06-01', 0, 0, 'CAD'),
 (16, 1, 3, 6, 'RM-1', '2024-04-30', 100.00, 0, 'CAD');
INSERT INTO tVCTranD VALUES
 (1, 1, 0, '2024-02-10', 210.00, 0, 101, 0),
 (2, 1, 1, '2024-03-01', -210.00, 1, 102, 0),
 (3, 2, 0, '2024-03-15', 392.00, 0, 103, 0),
 (4, 2, 1, '2024-04-01', -200.00, 2, 104, 0),
 (5, 3, 0, '2024-04-10', -52.50, 0, 105, 0),
 (6, 4, 0, '2024-04-20', 21.00, 0, 106, 0),
 (7, 5, 4, '2024-05-20', -100.00, 3, 107, 0),
 (8, 5, 4, '2024-06-10', 100.00, 0, 108, 0),
 (9, 6, 0, '2024-06-10', 105.00, 0, 108, 0),
 (10, 6, 4, '2024-06-10', -100.00, 0, 108, 0),
 (21, 11, 0, '2024-01-20', 630.00, 0, 201, 0),
 (22, 11, 1, '2024-02-15', -630.00, 1002, 202, 0),
 (23, 12, 0, '2024-03-10', 157.50, 0, 203, 0),
 (24, 13, 0, '2024-03-20', -21.00, 0, 204, 0),
 (25, 14, 0, '2024-04-05', 10.50, 0, 205, 0),
 (26, 15, 4, '2024-06-01', -300.00, 1003, 206, 0),
 (27, 16, 6, '2024-04-30', 100.00, 0, 207, 0),
 (28, 16, 6, '2024-04-30', -100.00, 1004, 207, 0);

INSERT INTO tOrdPrePay VALUES
 (1, 0, 1, 'SO-11', 1, '2024-05-20', 3, 1, 'D-1', 'VISA', 100.00, 107, 1060),
 (2, 1, 2, 'PO-7', 1, '2024-06-01', 2, 1, 'PP-1', '1003', 300.00, 206, 1060);

-- Journal entries: 1-99 general journal, 101-199 sales and receipts, 201-299 purchases and payments.
INSERT INTO tJourEnt VALUES
 (1, 0, '2024-01-31', 'JE-1', 'January bank charges', 1, 1, 0, 0, 0, 0),
 (2, 0, '2024-06-30', 'JE-2', 'Inventory count adjustment', 1, 1, 0, 0, 0, 0),
 (3, 0, '2023-12-15', 'JE-0', 'Office equipment purchase', 1, 1, 0, 0, 0, 0),
 (4, 1, '2022-06-30', 'JE-H1', 'Cash sales 2022', 1, 1, 0, 0, 0, 0),
 (101, 0, '2024-02-10', 'SI-1001', 'Maple Leaf Traders', 1, 1, 1, 1, 0, 0),
 (102, 0, '2024-03-01', 'R-1', 'Maple Leaf Traders', 1, 1, 1, 3, 1, 0),
 (103, 0, '2024-03-15', 'SI-1002', 'Northern Lights Inc.', 1, 1, 2, 1, 0, 0),
 (104, 0, '2024-04-01', 'R-2', 'Northern Lights Inc.', 1, 1, 2, 3, 1, 0),
 (105, 0, '2024-04-10', 'SC-2001', 'Northern Lights Inc.', 1, 1, 3, 1, 0, 0),
 (106, 0, '2024-04-20', 'SD-3001', 'Northern Lights Inc.', 1, 1, 4, 1, 0, 0),
 (107, 0, '2024-05-20', 'D-1', 'Maple Leaf Traders', 1, 1, 5, 3, 1, 0),
 (108, 0, '2024-06-10', 'SI-1003', 'Maple Leaf Traders', 1, 1, 6, 1, 0, 0),
 (201, 0, '2024-01-20', 'PI-501', 'Great Lakes Supply', 1, 1, 11, 2, 0, 0),
 (202, 0, '2024-02-15', 'P-1', 'Great Lakes Supply', 1, 1, 11, 4, 1, 0),
 (203, 0, '2024-03-10', 'PI-502', 'Prairie Office Products', 1, 1, 12, 2, 0, 0),
 (204, 0, '2024-03-20', 'PC-601', 'Prairie Office Products', 1, 1, 13, 2, 0, 0),
 (205, 0, '2024-04-05', 'PD-701', 'Great Lakes Supply', 1, 1, 14, 2, 0, 0),
 (206, 0, '2024-06-01', 'PP-1', 'Great Lakes Supply', 1, 1, 15, 4, 1, 0),
 (207, 0, '2024-04-30', 'RM-1', 'Receiver General for Canada', 1, 1, 16, 4, 4, 0),
 (208, 0, '2024-02-28', 'OP-901', 'Prairie Office Products', 1, 1, 20, 4, 2, 0);
INSERT INTO tJEntAct VALUES
 (1, 1, 5400, 0, 25.00, 0, 'Service fees'), (1, 2, 1060, 0, -25.00, 0, NULL),
 (2, 1, 5800, 0, 60.00, 0, 'Widget count short by one'), (2, 2, 1520, 0, -60.00, 0, NULL),
 (3, 1, 1820, 0, 2000.00, 0, 'Desks and chairs'), (3, 2, 1060, 0, -2000.00, 0, NULL),
 (4, 1, 1060, 0, 500.00, 0, NULL), (4, 2, 4020, 0, -500.00, 0, 'Cash sales'),
 (101, 1, 1200, 0, 210.00, 0, NULL), (101, 2, 4020, 1, -200.00, 0, NULL), (101, 3, 2310, 0, -10.00, 0, NULL),
 (101, 4, 5010, 0, 120.00, 0, NULL), (101, 5, 1520, 0, -120.00, 0, NULL),
 (102, 1, 1060, 0, 210.00, 0, NULL), (102, 2, 1200, 0, -210.00, 0, NULL),
 (103, 1, 1200, 0, 392.00, 0, NULL), (103, 2, 4020, 2, -350.00, 0, NULL), (103, 3, 2310, 0, -17.50, 0, NULL),
 (103, 4, 2320, 0, -24.50, 0, NULL), (103, 5, 5010, 0, 150.00, 0, NULL), (103, 6, 1520, 0, -150.00, 0, NULL),
 (104, 1, 1060, 0, 200.00, 0, NULL), (104, 2, 1200, 0, -200.00, 0, NULL),
 (105, 1, 4020, 2, 50.00, 0, NULL), (105, 2, 2310, 0, 2.50, 0, NULL), (105, 3, 1200, 0, -52.50, 0, NULL),
 (105, 4, 1520, 0, 30.00, 0, NULL), (105, 5, 5010, 0, -30.00, 0, NULL),
 (106, 1, 1200, 0, 21.00, 0, NULL), (106, 2, 4020, 2, -20.00, 0, NULL), (106, 3, 2310, 0, -1.00, 0, NULL),
 (107, 1, 1060, 0, 100.00, 0, NULL), (107, 2, 2220, 0, -100.00, 0, NULL),
 (108, 1, 1200, 0, 105.00, 0, NULL), (108, 2, 4020, 1, -100.00, 0, NULL), (108, 3, 2310, 0, -5.00, 0, NULL),
 (108, 4, 2220, 0, 100.00, 0, 'Deposit applied'), (108, 5, 1200, 0, -100.00, 0, 'Deposit applied'),
 (108, 6, 5010, 0, 60.00, 0, NULL), (108, 7, 1520, 0, -60.00, 0, NULL),
 (201, 1, 1520, 0, 600.00, 0, NULL), (201, 2, 2315, 0, 30.00, 0, NULL), (201, 3, 2100, 0, -630.00, 0, NULL),
 (202, 1, 2100, 0, 630.00, 0, NULL), (202, 2, 1060, 0, -630.00, 0, NULL),
 (203, 1, 5690, 1, 150.00, 0, NULL), (203, 2, 2315, 0, 7.50, 0, NULL), (203, 3, 2100, 0, -157.50, 0, NULL),
 (204, 1, 2100, 0, 21.00, 0, NULL), (204, 2, 5690, 1, -20.00, 0, NULL), (204, 3, 2315, 0, -1.00, 0, NULL),
 (205, 1, 5300, 0, 10.00, 0, NULL), (205, 2, 2315, 0, 0.50, 0, NULL), (205, 3, 2100, 0, -10.50, 0, NULL),
 (206, 1, 1220, 0, 300.00, 0, 'Prepayment PO-7'), (206, 2, 1060, 0, -300.00, 0, NULL),
 (207, 1, 2310, 0, 100.00, 0, 'GST remittance'), (207, 2, 1060, 0, -100.00, 0, NULL),
 (208, 1, 5790, 0, 1000.00, 0, NULL), (208, 2, 2315, 0, 50.00, 0, NULL), (208, 3, 1060, 0, -1050.00, 0, NULL);

INSERT INTO tProject VALUES
 (1, 'Downtown Fit-out', 'Aménagement centre-ville', '2024-01-15', 0, 0, 0, 0, 0, 0, 2000, 800, 1, 0, 0),
 (2, 'Warehouse Renovation', 'Rénovation de l''entrepôt', '2023-05-01', 1500, 900, 1500, 900, 0, 0, 0, 0, 0, 1, 2);
INSERT INTO tPrjAlloc VALUES (103, 2, 1, -350), (105, 1, 1, 50), (203, 1, 1, 150), (204, 2, 1, -20), (3, 1, 2, 2000);
INSERT INTO tPrjBudgt VALUES (1, 1, 1000, 400), (1, 2, 1000, 400);
