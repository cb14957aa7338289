-- Stands in for the remote customer base (database CustSupp, table CustData), in the program another
-- company's SQL Server at a fixed address, which cannot be had here: a PostgreSQL database on this
-- machine with the same table and a few rows. corpname is the store type, custname the store.
create table custdata (rno serial primary key, corpname text default '', custname text default '',
  custno text default '', listno text default '', filedate timestamp default now());
insert into custdata (corpname, custname, custno, listno) values
  ('全聯', '全聯信義店', '06010001', '01'),
  ('全聯', '全聯中山店', '', '02'),
  ('家樂福', '家樂福桂林店', '', '01'),
  ('家樂福', '家樂福台中店', '04020001', '02');
