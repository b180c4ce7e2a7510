insert into report_descripts (report_name, report_type, report_groups)
    select 'Daily Reports', 'S', 'daily' from dual
    where not exists (select * from report_descripts where report_name = 'Daily Reports' and report_type = 'S')
/
