insert into report_descripts (report_name, report_type, report_groups)
    select 'Prospect Tracking Reports', 'S', 'prospect' from dual
    where not exists (select * from report_descripts where report_name = 'Prospect Tracking Reports' and report_type = 'S')
/
