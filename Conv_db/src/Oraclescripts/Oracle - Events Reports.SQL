insert into report_descripts (report_name, report_type, report_groups)
    select 'Events Reports', 'S', 'events' from dual
    where not exists (select * from report_descripts where report_name = 'Events Reports' and report_type = 'S')
/
