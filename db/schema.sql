-- AlviRel company database (PostgreSQL): every table and column the program reads or writes.
-- Text columns default to '' because the program's SQL tests them with = '' and <> 'Y'.

create table xxcode (rno serial primary key, codetype text default '', code text default '', dscp text default '',
  progcode text default '', dscpe text default '', filedate timestamp default now());
create table xxaplog (rno serial primary key, progid text default '', remark text default '', logmsg text default '',
  filedate timestamp default now());
create table xxparam (rno serial primary key, paramname text unique, paramvalue text default '', filedate timestamp default now());
create table xxno (rno serial primary key, code text, prefix text, lastno integer default 0, filedate timestamp default now(),
  unique (code, prefix));

create table stk (rno serial primary key, stkno text default '', ltype text default '', stkname text default '',
  stkdscp text default '', saleprice numeric, buyprice numeric, stkflag text default '', unit text default '',
  uunit text default '', dunit text default '', dspec text default '', filedate timestamp default now());
create table supp_po (rno serial primary key, stkno text default '', deptno text default '', suppno text default '',
  bestbuy text default '', poprice numeric, filedate timestamp default now());

create table sin_po (rno serial primary key, spono text default '', potype text default '', batchno text default '',
  spodate date, deptno text default '', suppno text default '', stkno text default '', spec text default '',
  price numeric, qty numeric, sinno text default '', sindate date, senddate date, sysflag text default '',
  remark text default '', userid text default '', filedate timestamp default now());
create table sin_h (rno serial primary key, sinno text default '', spodate date, sindate date, slipdate date,
  senddate date, paydate date, deptno text default '', suppno text default '', sliptype text default '', taxrate numeric,
  paid text default '', invno text default '', slipno text default '', remark text default '', userid text default '',
  upduserid text default '', filedate timestamp default now());
create table sin (rno serial primary key, sinno text default '', spodate date, sindate date, slipdate date,
  senddate date, deptno text default '', suppno text default '', sliptype text default '', taxrate numeric,
  paid text default '', itemno numeric, stkno text default '', inqty numeric, unit text default '', dunit text default '',
  dspec text default '', inprice numeric, inamt numeric, invno text default '', uqty numeric, uunit text default '',
  stkflag text default '', ltype text default '', qryqty numeric, rcvqty numeric, remark text default '',
  userid text default '', upduserid text default '', filedate timestamp default now());

create table sale_h (rno serial primary key, sinno text default '', spodate date, sindate date, slipdate date,
  senddate date, paydate date, duedate date, deptno text default '', suppno text default '', sliptype text default '',
  taxrate numeric, paid text default '', invno text default '', paytype text default '', noteno text default '',
  slipno text default '', nocost text default '', remark text default '', userid text default '',
  upduserid text default '', filedate timestamp default now(), upddate timestamp);
create table sale (rno serial primary key, sinno text default '', spodate date, sindate date, slipdate date,
  senddate date, deptno text default '', suppno text default '', sliptype text default '', taxrate numeric,
  paid text default '', itemno numeric, stkno text default '', inqty numeric, unit text default '', dunit text default '',
  dspec text default '', inprice numeric, inamt numeric, invno text default '', uqty numeric, uunit text default '',
  stkflag text default '', ltype text default '', cost numeric, costamt numeric, qryqty numeric, rcvqty numeric,
  remark text default '', userid text default '', upduserid text default '', filedate timestamp default now());
create table sale_s (rno serial primary key, sinno text default '', suppno text default '', stkno text default '',
  inqty numeric, buyprice numeric, buydate date, remark text default '', filedate timestamp default now());

create table recv_i (rno serial primary key, iouno text default '', deptno text default '', custno text default '',
  custname text default '', ioudate date, iouamt numeric, iouman text default '', invno text default '',
  slipno text default '', clearbill text default '', cleardate date, specrmk text default '', remark text default '',
  userid text default '', upduserid text default '', filedate timestamp default now(), upddate timestamp);
create table recv_o (rno serial primary key, iouno text default '', deptno text default '', custno text default '',
  custname text default '', recvdate date, recvamt numeric, notedate date, noteno text default '',
  paymode text default '', slipno text default '', bankno text default '', bankrmk text default '',
  specrmk text default '', remark text default '', userid text default '', upduserid text default '',
  filedate timestamp default now(), upddate timestamp);

create table cust (rno serial primary key, custno text default '', custname text default '', custsname text default '',
  csales text default '', tel text default '', fax text default '', zip text default '', bno1 text default '',
  bno2 text default '', dept text default '', email text default '', billaddr1 text default '', billaddr2 text default '',
  custmark text default '', remark1 text default '', remark2 text default '', paytype text default '',
  filedate timestamp default now());
create table deptcust (rno serial primary key, deptno text default '', custno text default '', custname text default '',
  filedate timestamp default now());

create table invoice (rno serial primary key, invno text default '', checkno text default '', invdate date, opdate date,
  invmonth text default '', storeid text default '', userid text default '', posid text default '', bno text default '',
  scharge numeric, invamt numeric, invtype text default '', remark text default '', delmark text default '',
  filedate timestamp default now(), upddate timestamp);
create table inve (rno serial primary key, invno text default '', dscp text default '', qty numeric,
  price numeric, amt numeric, filedate timestamp default now());
create table invnobe (rno serial primary key, invnob text default '', invnoe text default '', invnonext text default '',
  batchid text default '', invyear text default '', invmonth text default '', inuseflag text default '',
  filedate timestamp default now());

-- len() as the program's SQL calls it (the new customer number).
create function len(text) returns integer language sql immutable as 'select length($1)';
