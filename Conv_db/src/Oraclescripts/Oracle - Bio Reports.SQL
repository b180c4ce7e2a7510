insert into report_descripts (report_name, report_type, report_groups)
    select 'Bio Reports', 'S', 'bio' from dual
    where not exists (select * from report_descripts where report_name = 'Bio Reports' and report_type = 'S')
/
