-- A small sample company for the menu stand-in: two branches, their stores with prefixes and
-- stock accounts, the accounts, a few items with pack sizes, opening stock and one posting date.
insert into adbranches values (1,'Head Office'),(2,'City Branch');
insert into adposting values ('20261130');
insert into glaccts (brancode,acctcode,acctdesc,accttype,ctrldetl) values
  (1,'1101','Stock - Main Store','STOCK',2),(1,'1102','Stock - Shop Store','STOCK',2),
  (2,'1201','Stock - City Store','STOCK',2),(2,'1202','Stock - City Depot','STOCK',2),
  (1,'3101','Ali Raza','SALES PERSONS',2);
insert into icloca (locacode,locadesc,brancode,locaprefix,stckacct) values
  (1,'Main Store',1,'MS','1101'),(2,'Shop Store',1,'SS','1102'),
  (3,'City Store',2,'CS','1201'),(4,'City Depot',2,'CD','1202');
insert into icitembrands values (1,'House Brand');
insert into icitemcate values (1,'Grocery');
insert into icitemgroup values ('Food');
insert into icitemtype values ('Finished');
insert into icitemctrl values (1,'Stock Items');
insert into icitems (itemcode,itemdesc,packsize,pkngunit,measunit,brandcode,catecode,itemgroup,itemtype,ctrlcode) values
  (101,'Cooking Oil 1L',12,'CTN','BTL',1,1,'Food','Finished',1),
  (102,'Basmati Rice 5KG',4,'BAG','PCS',1,1,'Food','Finished',1),
  (103,'Sugar 1KG',10,'CTN','PCS',1,1,'Food','Finished',1);
insert into ictran (brancode,vochtype,vochno,tranno,vochdate,locacode,itemcode,itemdesc,qty,qtyc,qtyp,
  costqty,costrate,costamnt,stcktran,drcrtype,drcrsign,drqty,dramount,batchid,iscancel) values
  (1,'OPN','OB0001',1,'2026-07-01',1,101,'Cooking Oil 1L',240,20,0,240,5,1200,1,'D',1,240,1200,'101_1_1_OPN_1',0),
  (1,'OPN','OB0001',2,'2026-07-01',1,102,'Basmati Rice 5KG',80,20,0,80,12.5,1000,1,'D',1,80,1000,'102_1_1_OPN_2',0),
  (1,'OPN','OB0001',3,'2026-07-01',2,103,'Sugar 1KG',100,10,0,100,2,200,1,'D',1,100,200,'103_1_2_OPN_3',0);
