-- Stand-in for the bank database's content: the rows that the page and the service stand-ins
-- read. Movements that the jobs find by today's date are dated from the day the database is made.
CREATE TABLE g_bankvariables (name TEXT, value TEXT);
INSERT INTO g_bankvariables VALUES ('BANK_NAME', 'Pelravia Urban Co-operative Bank');

CREATE TABLE Client (ClientId INTEGER PRIMARY KEY, CustomerName TEXT, FatherName TEXT, MotherName TEXT,
  SpouseName TEXT, Address TEXT, CityName TEXT, StateName TEXT, TelephoneNumber TEXT, Email TEXT);
INSERT INTO Client VALUES
  (1, 'Anita Rao', 'Suresh Rao', 'Meena Rao', 'Vikram Rao', '12 Lake Road', 'Pune', 'Maharashtra', '020-5550101', 'anita.rao@example.com'),
  (2, 'Kiran Shah', 'Mohan Shah', 'Lata Shah', '', '4 Hill Street', 'Nashik', 'Maharashtra', NULL, NULL);

CREATE TABLE Account (AccountId INTEGER PRIMARY KEY, OrgElementId INTEGER, ClientId INTEGER,
  FullAccountNumber TEXT, AccountType TEXT, HeadName TEXT, BranchCode TEXT, BranchName TEXT,
  IFSCCode TEXT, OpeningBalance NUMERIC, accountStatusCode TEXT);
INSERT INTO Account VALUES
  (101, 11, 1, '001-SB-000101', 'Savings', 'Savings Bank', '001', 'Camp Branch', 'PELR0000001', 1000, 'A'),
  (102, 11, 1, '001-CA-000102', 'Current', 'Current Account', '001', 'Camp Branch', 'PELR0000001', 5000, 'A'),
  (103, 12, 1, '002-SB-000103', 'Savings', 'Savings Bank', '002', 'Kothrud Branch', 'PELR0000002', 200, 'A'),
  (104, 12, 1, '002-RD-000104', 'Recurring', 'Recurring Deposit', '002', 'Kothrud Branch', 'PELR0000002', 300, 'A'),
  (105, 11, 1, '001-FD-000105', 'Fixed', 'Fixed Deposit', '001', 'Camp Branch', 'PELR0000001', 10000, 'A'),
  (106, 12, 1, '002-SB-000106', 'Savings', 'Savings Bank', '002', 'Kothrud Branch', 'PELR0000002', 750, 'D'),
  (201, 11, 2, '001-SB-000201', 'Savings', 'Savings Bank', '001', 'Camp Branch', 'PELR0000001', 400, 'A');

CREATE TABLE Movement (AccountId INTEGER, TrDate DATE, TrNo INTEGER, ValueDate DATE, Mode TEXT,
  Narration TEXT, ChequeNo TEXT, Withdrawal NUMERIC, Deposit NUMERIC);
INSERT INTO Movement VALUES
  (101, '2024-02-10', 1, '2024-02-10', 'CASH', 'Cash deposit', '', 0, 250),
  (101, '2024-02-29', 2, '2024-02-29', 'TRF', 'Leap day transfer', '', 100, 0),
  (101, date('now', '-40 days'), 3, date('now', '-40 days'), 'CASH', 'Cash deposit', '', 0, 500),
  (101, date('now', '-9 days'), 4, date('now', '-9 days'), 'CASH', 'Cash deposit', '', 0, 100),
  (101, date('now', '-9 days'), 5, date('now', '-9 days'), 'CHQ', 'Cheque paid', '000451', 50, 0),
  (101, date('now', '-8 days'), 6, date('now', '-8 days'), 'TRF', 'Salary', '', 0, 2000),
  (101, date('now', '-7 days'), 7, date('now', '-7 days'), 'CASH', 'ATM withdrawal', '', 300, 0),
  (101, date('now', '-6 days'), 8, date('now', '-6 days'), 'CHQ', 'Cheque paid', '000452', 120.5, 0),
  (101, date('now', '-5 days'), 9, date('now', '-5 days'), 'TRF', 'Electricity bill', '', 80, 0),
  (101, date('now', '-4 days'), 10, date('now', '-4 days'), 'CASH', 'Cash deposit', '', 0, 40),
  (101, date('now', '-3 days'), 11, date('now', '-3 days'), 'TRF', 'Rent', '', 700, 0),
  (101, date('now', '-2 days'), 12, date('now', '-2 days'), 'CASH', 'ATM withdrawal', '', 60, 0),
  (101, date('now', '-1 days'), 13, date('now', '-1 days'), 'TRF', 'Refund', '', 0, 15.25),
  (101, date('now'), 14, date('now'), 'CASH', 'Cash deposit', '', 0, 30),
  (101, date('now'), 15, date('now'), 'CHQ', 'Cheque paid', '000453', 25, 0),
  (102, date('now', '-40 days'), 1, date('now', '-40 days'), 'TRF', 'Supplier payment', '', 1500, 0),
  (103, date('now', '-6 months', '-1 days'), 1, date('now', '-6 months', '-1 days'), 'CASH', 'Cash deposit', '', 0, 10),
  (103, date('now', '-6 months'), 2, date('now', '-6 months'), 'CASH', 'Cash deposit', '', 0, 20),
  (103, date('now'), 3, date('now'), 'CASH', 'Cash deposit', '', 0, 30),
  (106, date('now', '-2 days'), 1, date('now', '-2 days'), 'CASH', 'Cash deposit', '', 0, 50),
  (201, date('now', '-1 days'), 1, date('now', '-1 days'), 'CASH', 'Cash deposit', '', 0, 75);

-- The help desk's mail settings. Password holds the text of the password encrypted as
-- Cryptography.Decrypt reads it, under the SecurityKey of web.config.
CREATE TABLE EmailConfig (EmailId TEXT, SmtpClient TEXT, IsEnableSsl TEXT, Password BLOB, PortNumber INTEGER);
INSERT INTO EmailConfig VALUES ('helpdesk@pelravia.example', 'localhost', 'False', CAST('Z7tE/6WbELH0aNcBQtyOWQ==' AS BLOB), 2525);
