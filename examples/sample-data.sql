-- Sample master data for trying the form (run.sh start loads it into an empty database).
insert into adsetup values (15, 2.5, '4321', '102001001', '301001003', '201005001');
insert into adcompany values ('City Eye Clinic', '1234567-8', 'S1234567-8');
insert into hmpaymodes values ('ZK', 'ZAKAT', 0), ('ST', 'STAFF', 0), ('DA', 'DUES AMOUNT', 0);
insert into hmsessions values ('MORNING', 0), ('EVENING', 0);
insert into hmconsultants values (1, 'DR. AHMED KHAN', '301001001', '301001002', 0), (2, 'DR. SARA MALIK', '301001011', '301001012', 0);
insert into hmsurgery values ('', '', 0), ('S01', 'CATARACT', 0), ('S02', 'LASIK', 0);
insert into hmservices values ('T01', 'VISUAL FIELD', 0), ('T02', 'OCT', 0), ('T03', 'A-SCAN', 0);
insert into hmpatients values (1001, 'ALI RAZA', '42101-1234567-1', '0300-1234567', '021-3456789', 0),
  (1002, 'FATIMA BIBI', '42201-7654321-2', '0321-7654321', '', 0);
insert into hmapp values (501, 'ALI RAZA', 1001, 'DR. AHMED KHAN', 0), (502, 'FATIMA BIBI', 1002, 'DR. SARA MALIK', 0);
