-- The tables the admin form reads and writes in its catalog: the program's pages, which the page
-- check boxes switch on and off, and the store's start value, which Set Start Date writes.
-- Execute runs it on a connection without a catalog; DBNiku is replaced by the catalog's name.
USE [DBNiku]
GO
CREATE TABLE Pages (PageName nvarchar(50) NOT NULL PRIMARY KEY, Active bit NOT NULL)
GO
INSERT INTO Pages (PageName, Active) VALUES
('FinanceSetting', 0),
('VerifyDocs', 0),
('StuffRegistration', 0),
('PerpetualConversion', 0),
('BalanceReport', 0),
('DocumentRegistration', 0),
('CodingMnager', 0),
('FirstSetting', 0),
('ChequeCredit', 0),
('FactureRegistration', 0),
('WarehouseFlow', 0),
('PayBox', 0),
('DocumentEdit', 0),
('DocumentDelete', 0),
('Coding Edit', 0),
('StoreSetting', 0),
('AllStores', 0),
('StoreRegister', 0),
('EditStock', 0),
('PurchaseRegister', 0),
('Stock', 0),
('AmountShowinStore', 0),
('RecieveStuff', 0),
('DeleteRecieveStuff', 0),
('ReportRecieves', 0),
('Teammate', 0),
('KioskManager', 0),
('KioskSellReport', 0),
('GiftManager', 0),
('PackageManager', 0),
('PackingManager', 0),
('IngredientManager', 0),
('BespokenManager', 0),
('ScoopManager', 0),
('TabletManager', 0),
('GoodSetting', 0),
('GoodTypeSetting', 0),
('Ordering', 0),
('CancelPayOrderbyCard', 0),
('KioskOrderPayBill', 0),
('MonthlySellReport', 0),
('CashierSellReport', 0),
('PrintAgain', 0),
('OrderChange', 0),
('CancelOrder', 0),
('PrinterSetting', 0),
('OfficialPrint', 0),
('ResetOrder', 0),
('Payroll', 0),
('CourierSetting', 0),
('CustomerSetting', 0),
('CourierReport', 0),
('SaloonManager', 0),
('SMSPanelSetting', 0)
GO
CREATE TABLE Store (StartVal varbinary(50) NULL)
GO
INSERT INTO Store (StartVal) VALUES (NULL)
GO
