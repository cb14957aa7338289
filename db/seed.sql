-- AlviRel: the codes without which the program cannot be used, a small stock list and a few customers.
-- Departments (SaleDept): code, name, password in progcode. 000 is the head office (lorsafen).
insert into xxcode (codetype, code, dscp, progcode) values
  ('SaleDept', '000', 'lorsafen', '1234'),
  ('SaleDept', '001', '台北門市', '1234'),
  ('SaleDept', '002', '台中門市', '1234'),
  ('PayType', '01', '現金', ''),
  ('PayType', '02', '月結', ''),
  ('PayType', '03', '支票', ''),
-- PayMode, in code order as cboPayMode lists them: 2 and 3 show the bank panel, 4 the note panel.
  ('PayMode', '1', '現金', ''),
  ('PayMode', '2', '匯款', ''),
  ('PayMode', '3', '刷卡', ''),
  ('PayMode', '4', '支票', ''),
  ('PayMode', '5', '折讓', ''),
-- SlipType: A a sale, 1 a purchase receipt from store orders, 9 a sale made from a store order.
  ('SlipType', 'A', '銷貨', ''),
  ('SlipType', '1', '進貨', ''),
  ('SlipType', '9', '內銷', '');

insert into stk (stkno, ltype, stkname, stkdscp, unit, stkflag, buyprice, saleprice) values
  ('A1001', '麵包', '全麥吐司', '600g', '條', '', 35, 60),
  ('A1002', '麵包', '奶油餐包', '10入', '包', '', 40, 75),
  ('B2001', '飲料', '鮮奶', '936ml', '瓶', '', 55, 90),
  ('B2002', '飲料', '紅茶', '1L', '瓶', '', 0.5, 30);

-- Best-buy items for store orders: a price of 1 or more is fixed, below 1 the store types it.
insert into supp_po (stkno, deptno, suppno, bestbuy, poprice) values
  ('A1001', '', 'S01', 'Y', 35),
  ('A1002', '', 'S01', 'Y', 40),
  ('B2001', '001', 'S02', 'Y', 55),
  ('B2002', '', 'S02', 'Y', 0.5);

insert into cust (custno, custname, custsname, csales, tel, bno1, paytype) values
  ('06010001', '好日子餐飲有限公司', '好日子', '台北門市', '02-2345-6789', '12345675', '月結'),
  ('11010001', '晨光咖啡館', '晨光', '台北門市', '02-8765-4321', '', '現金'),
  ('04020001', '中港早餐店', '中港', '台中門市', '04-2222-3333', '', '現金'),
  ('14000001', '總公司員工福利社', '福利社', 'lorsafen', '02-1111-2222', '', '月結');

insert into deptcust (deptno, custno, custname) values ('001', '06010001', '好日子');
