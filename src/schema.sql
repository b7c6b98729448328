-- The tables and columns that this component's SQL names, in their plainest form.
-- Table names are mixed case in the code, so the server runs with lower_case_table_names=1.
create table adbranches (brancode int primary key, brandesc varchar(60));
create table adposting (postdate char(8));
create table glaccts (brancode int, acctcode varchar(20), acctdesc varchar(100), accttype varchar(30),
  ctrldetl int, strno varchar(30), primary key (brancode, acctcode));
create table glmast (brancode int, vochtype varchar(10), vochno varchar(20), vochdate datetime,
  locacode int, locadesc varchar(60), locaprefix varchar(10), tolocacode int, tolocadesc varchar(60), tolocaprefix varchar(10),
  remarks varchar(255), remarksheading varchar(100), refno varchar(30), refdate datetime, corrcode varchar(20),
  prtyname varchar(100), address varchar(255), telno varchar(30), cartamnt decimal(18,2), shipterms varchar(60),
  shipmethod varchar(60), payterms varchar(60), deliverydate datetime, deliveryplace varchar(100),
  iscancel int, islocked int, docstatus varchar(10), entruser varchar(30), entrdate varchar(20),
  updtuser varchar(30), updtdate varchar(20), cancuser varchar(30), cancdate varchar(20),
  primary key (brancode, vochtype, vochno));
create table gltran (brancode int, vochtype varchar(10), vochno varchar(20), tranno int, vochdate datetime,
  acctcode varchar(20), drcrtype char(1), amount decimal(18,2), refno varchar(30), refdate datetime,
  remarks varchar(255), iscancel int);
create table icloca (locacode double primary key, locadesc varchar(60), brancode int, locaprefix varchar(10),
  stckacct varchar(20), inactive int, iscancel int);
create table icitembrands (brandcode int primary key, branddesc varchar(60));
create table icitemcate (catecode int primary key, catedesc varchar(60));
create table icitemgroup (itemgroup varchar(60) primary key);
create table icitemtype (itemtype varchar(60) primary key);
create table icitemctrl (ctrlcode int primary key, ctrldesc varchar(60));
create table opfeedbacktypes (fbackdesc varchar(100));
create table crmprojects (projcode int primary key, projdesc varchar(100));
create table icitems (itemcode bigint primary key, itemdesc varchar(100), packsize decimal(18,3), pkngunit varchar(15),
  measunit varchar(15), brandcode int, catecode int, itemgroup varchar(60), itemtype varchar(60), ctrlcode int,
  inactive int, iscancel int);
create table ictran (brancode int, vochtype varchar(10), vochno varchar(20), tranno int, vochdate datetime,
  locacode int, itemcode bigint, itemdesc varchar(100), porqty decimal(18,3), qty decimal(18,3), qtyc decimal(18,3),
  qtyp decimal(18,3), rate decimal(18,4), amount decimal(18,2), discpct decimal(18,4), discamnt decimal(18,2),
  staxpct decimal(18,4), staxamnt decimal(18,2), netamnt decimal(18,2), invdiscp decimal(18,4), invdisca decimal(18,2),
  calccost int, costqty decimal(18,3), costrate decimal(18,4), costamnt decimal(18,2), stcktran int, drcrtype char(1),
  drcrsign int, drqty decimal(18,3), dramount decimal(18,2), crqty decimal(18,3), cramount decimal(18,2),
  porno varchar(20), itemremarks varchar(255), batchid varchar(100), iscancel int);
create table icbatchmast (brancode int, vochtype varchar(10), vochno varchar(20), vochdate datetime, tranno int,
  locacode int, itemcode bigint, batchid varchar(100), batchqty decimal(18,3), batchrate decimal(18,4),
  batchamnt decimal(18,2), iscancel int);
create table icbatchtran (brancode int, vochtype varchar(10), vochno varchar(20), vochdate datetime, tranno int,
  locacode int, itemcode bigint, batchid varchar(100), qty decimal(18,3), iscancel int);
