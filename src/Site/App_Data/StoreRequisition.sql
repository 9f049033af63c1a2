-- The store's database: the masters that the Store Requisition page reads and the requisitions it saves.
CREATE TABLE Settings (SettingKey TEXT PRIMARY KEY, SettingValue TEXT NOT NULL);
CREATE TABLE Outlet (OUC_CODE TEXT PRIMARY KEY, OUC_DESC TEXT NOT NULL);
CREATE TABLE Store (StoreCode TEXT PRIMARY KEY, StoreDesc TEXT NOT NULL);
CREATE TABLE Pharmacy (PharmCode TEXT PRIMARY KEY, PharmName TEXT NOT NULL);
CREATE TABLE Item (ItemCode TEXT PRIMARY KEY, ItemName TEXT NOT NULL);
CREATE TABLE ItemOutlet (ITN_ITEMCODE TEXT NOT NULL REFERENCES Item, ITN_OUTLET TEXT NOT NULL REFERENCES Outlet,
    ITN_REMINLVL TEXT NOT NULL DEFAULT '', ITN_REORDERQTY TEXT NOT NULL DEFAULT '', PRIMARY KEY (ITN_ITEMCODE, ITN_OUTLET));
CREATE TABLE StoreReqMaster (StoreReqSlno INTEGER PRIMARY KEY AUTOINCREMENT, SrNo INTEGER NOT NULL, OutletCode TEXT NOT NULL, FinYear TEXT NOT NULL,
    ReqType TEXT, ReqPriority TEXT, ReqTo TEXT, StoreCode TEXT, PharmCode TEXT, ReqUser TEXT, UserCode TEXT, ReqDate TEXT,
    Authorised TEXT NOT NULL DEFAULT 'N', Cancelled TEXT NOT NULL DEFAULT 'N');
CREATE TABLE StoreReqItem (SrcSlno INTEGER PRIMARY KEY AUTOINCREMENT, StoreReqSlno INTEGER NOT NULL REFERENCES StoreReqMaster, OrderNo INTEGER NOT NULL,
    ItemCode TEXT NOT NULL, ReorderLevel TEXT, ReorderQty TEXT, ItemQty REAL NOT NULL, SrcCancel TEXT NOT NULL DEFAULT '');

INSERT INTO Settings VALUES ('FinYearStartMonth', '4');
INSERT INTO Outlet VALUES ('OUT01', 'Main Ward Outlet'), ('OUT02', 'Casualty Outlet');
INSERT INTO Store VALUES ('ST01', 'General Store'), ('ST02', 'Surgical Store');
INSERT INTO Pharmacy VALUES ('PH01', 'Main Pharmacy'), ('PH02', 'Night Pharmacy');
INSERT INTO Item VALUES ('ITM001', 'Paracetamol 500mg Tablet'), ('ITM002', 'Amoxicillin 250mg Capsule'), ('ITM003', 'Normal Saline 500ml'),
    ('ITM004', 'Cotton Roll 500g'), ('ITM005', 'Insulin Syringe 1ml'), ('ITM006', 'Povidone Iodine Solution');
INSERT INTO ItemOutlet VALUES ('ITM001', 'OUT01', '100', '500'), ('ITM002', 'OUT01', '50', '200'), ('ITM003', 'OUT01', '40', '120'),
    ('ITM004', 'OUT01', '', ''), ('ITM001', 'OUT02', '20', '100'), ('ITM005', 'OUT02', '30', '150');
