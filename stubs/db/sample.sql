-- A small sample for the start command: user demo (password demo1234) who may see both departments
-- of scheme 1, a few goods, and sales on four receipts of the current day.
Insert Into PsnCode Values (1, 101, '김판매'), (2, 102, '이계산');
Insert Into LogOn Values ('demo', 1, 'demo1234', 0);
Insert Into Manage Values (1, 'mnu09902', 1, 0, 0, 0);
Insert Into ExtCode Values (11, 101, 120000000, '식품', false), (12, 101, 130000000, '생활용품', true);
Insert Into BmnView Values ('demo', 1, 120000000, 1), ('demo', 1, 130000000, 1);
Insert Into GdsCode Values
    (1, 1001, '8801000000011', '라면', '120g', 11, 0, 0),
    (2, 1002, '8801000000028', '우유', '1L', 11, 0, 0),
    (3, 1003, '8801000000035', '치약', '150g', 12, 0, 0);

Do $$
Declare
    yymm text := to_char(current_date, 'YYMM');
    y integer := extract(year From current_date);
    m integer := extract(month From current_date);
    d integer := extract(day From current_date);
Begin
    Perform CreatePanTables(yymm);
    Execute format('Insert Into PanChit%s Values ($1,$2,$3,1,''093015'',1,1), ($1,$2,$3,2,''101200'',1,2),
        ($1,$2,$3,3,''143005'',2,null), ($1,$2,$3,4,''150010'',1,1)', yymm) Using y, m, d;
    Execute format('Insert Into PanGods%s Values ($1,$2,$3,1,1,1,3,1200,3600), ($1,$2,$3,1,2,2,1,2500,2500),
        ($1,$2,$3,2,1,3,2,3000,6000), ($1,$2,$3,3,1,1,1,1200,1200), ($1,$2,$3,4,1,2,2,2500,5000)', yymm) Using y, m, d;
End $$;
