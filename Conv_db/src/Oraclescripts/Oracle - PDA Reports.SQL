insert into report_descripts (report_name, report_type, report_groups)
    select 'Mobile Reports', 'S', 'pda' from dual
    where not exists (select * from report_descripts where report_name = 'Mobile Reports' and report_type = 'S')
/
