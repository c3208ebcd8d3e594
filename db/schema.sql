-- Tables of the Patient Receipts component, for MariaDB started with --lower-case-table-names=1.
create table if not exists hmrecmast (
  doctype varchar(10), docno varchar(20), receiptno int primary key, entrydate date,
  srbinvno varchar(20), srbinvnumber int, conswosrb double, srbpct double, srbamnt double, consincsrb double,
  consid int, drname varchar(100), appid int, mrno int, patientname varchar(100), cnicno varchar(20),
  surgerycode varchar(20), surgery_name varchar(100), daycare double, consultation double, testcharges double,
  facility double, computerized double, visual double, optical double, opticnurve double, avastin double,
  ascan double, fundas double, pentacom double, prevdues double,
  total double, tbillamnt double, gbillamnt double, paymentmode varchar(30), prvrecptno int,
  discount double, insamount double, netamount double, paidamount double, remainingamount double,
  staffshift varchar(30), collcash double, collcheq double, collcard double,
  cheqno varchar(30), cheqbank varchar(60), cardno varchar(30), cardbank varchar(60),
  iscancel int, islocked int, cancuser varchar(30), cancdate datetime,
  entruser varchar(30), entrdate datetime, updtuser varchar(30), updtdate datetime
);
create table if not exists hmrectran (
  doctype varchar(10), docno varchar(20), receiptno int, recdate date, consid int, tranno int,
  trantype varchar(20), trancode varchar(20), trandesc varchar(100), tranamnt double,
  dracctcode varchar(20), cracctcode varchar(20), consname varchar(100), mrno int, patientname varchar(100),
  remarks varchar(255), iscancel int
);
create table if not exists hmpatients (
  mrno int primary key, patientname varchar(100), cnicno varchar(20), cell varchar(30), phone varchar(30), iscancel int
);
create table if not exists hmconsultants (
  consid int primary key, consname varchar(100), consincmcr varchar(20), procincmcr varchar(20), iscancel int
);
create table if not exists hmpaymodes (paymcode varchar(10) primary key, paymdesc varchar(30), iscancel int);
create table if not exists hmservices (servcode varchar(20) primary key, servdesc varchar(100), iscancel int);
create table if not exists hmsurgery (servcode varchar(20) primary key, servdesc varchar(100), iscancel int);
create table if not exists hmsessions (sessiondesc varchar(30) primary key, iscancel int);
create table if not exists hmapp (
  appid int primary key, patientname varchar(100), mrno int, drname varchar(100), iscancel int
);
create table if not exists adsetup (
  srbpct double, cardchgspct double, delepwd varchar(20), patrable varchar(20), testincm varchar(20), srbcode varchar(20)
);
create table if not exists adcompany (compname varchar(100), ntnno varchar(30), gstno varchar(30));
create table if not exists gltran (
  brancode int, vochtype varchar(10), vochno varchar(20), vochdate date, tranno int,
  acctcode varchar(20), remarks varchar(255), amount double, iscancel int
);
create table if not exists gltranlink (
  brancode int, vochtype varchar(10), vochno varchar(20), vochdate date, tranno int,
  dracctcode varchar(20), drremarks varchar(255), dramount double,
  cracctcode varchar(20), crremarks varchar(255), cramount double, iscancel int
);
