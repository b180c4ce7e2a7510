insert into report_descripts (report_name, report_type, report_groups)
    select 'Financial Reports', 'S', 'financial' from dual
    where not exists (select * from report_descripts where report_name = 'Financial Reports' and report_type = 'S')
/
