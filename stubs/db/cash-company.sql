-- Second company "Cash Company" for the database stand-in (stubs/db/schema.sql): it keeps its books on
-- the cash basis in US dollars and has no employees, so the Sage50CA plug-in's checks reject it for
-- both targets (BelviVan: cash basis and a base currency other than CAD; SBC Payroll: no employees).

INSERT INTO tCompany VALUES (1, 'Cash Company', '2 Harbour Road', NULL, 'Halifax', 6, 'Canada',
  'B3J 1A1', '902-555-0100', NULL, NULL, '555666777RT0001', 2,
  '2024-01-01', '2024-12-31', '2023-01-01', '2023-12-31', 'USD', '2023-01-01', '2024-03-31', '2024-03-15',
  1, 1, 1, 1, 1);
INSERT INTO tCompOth VALUES (4, 0, 1, 0, 1, 0);
INSERT INTO tFileVer VALUES (2009, 1, 1, 'Release 2009.0', 0);
INSERT INTO tUser VALUES ('sysadmin', 1);
-- Database logins of the company users.
CREATE OR REPLACE USER 'sysadmin'@'%' IDENTIFIED BY 'Sample50';
GRANT SELECT ON simply.* TO 'sysadmin'@'%';

INSERT INTO tAcctRng VALUES (1, 1000, 1999), (2, 2000, 2999), (3, 3000, 3999), (4, 4000, 4999), (5, 5000, 5999);
INSERT INTO tAccount VALUES
 (1060, 1, 'Bank Account', 'Compte bancaire', 0, 'G', 1, 0, 0, 0, 1, 2, 0, NULL, 'USD', NULL, NULL, NULL, 'Harbour Bank', '1002', 5000.00, 0),
 (1200, 2, 'Accounts Receivable', 'Comptes clients', 0, 'G', 1, 0, 0, 0, 0, 4, 0, NULL, 'USD', NULL, NULL, NULL, NULL, '1060', 0, 0),
 (2100, 3, 'Accounts Payable', 'Comptes fournisseurs', 0, 'G', 1, 0, 0, 0, 0, 4, 0, NULL, 'USD', NULL, NULL, NULL, NULL, '2621', 0, 0),
 (3560, 4, 'Owner''s Capital', 'Capital', 0, 'G', 1, 0, 0, 0, 0, 0, 0, NULL, 'USD', NULL, NULL, NULL, NULL, '3500', 5000.00, 0),
 (3600, 5, 'Retained Earnings', 'Bénéfices non répartis', 0, 'X', 1, 0, 0, 0, 0, 0, 0, NULL, 'USD', NULL, NULL, NULL, NULL, '3600', 0, 0),
 (4020, 6, 'Sales', 'Ventes', 0, 'G', 1, 0, 0, 0, 0, 0, 0, NULL, 'USD', NULL, NULL, NULL, NULL, '8000', 0, 0),
 (5790, 7, 'Rent', 'Loyer', 0, 'G', 1, 0, 0, 0, 0, 0, 0, NULL, 'USD', NULL, NULL, NULL, NULL, '8910', 0, 0);
INSERT INTO tLinkAcc VALUES (1060, 1060, 1200, 2100, 0, 0, 4020, 5790, 5790, 5790, 5790, 5790,
  4020, 4020, 5790, 3600, 5790, 1060, 5790, 5790, 5790);

INSERT INTO tCustomr VALUES
 (1, 'Harbour Cafe', 'Dee Brown', '8 Water Street', NULL, 'Halifax', 'NS', 'Canada', 0, 'B3H 1A1',
  '902-555-0200', NULL, NULL, NULL, NULL, '2023-02-01',
  0, 4020, 0, 'USD', 0, 0, 30, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 1000.00, 0);
INSERT INTO tVendor VALUES
 (1, 'Atlantic Landlords', NULL, '1 Spring Garden Road', NULL, 'Halifax', 'NS', 'Canada', 0, 'B3J 3R4',
  '902-555-0300', NULL, NULL, NULL, NULL, '2023-01-01',
  0, 5790, 0, 'USD', 0, 0, 30, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 0, 0, 0);
