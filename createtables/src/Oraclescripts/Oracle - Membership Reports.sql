insert into report_descripts (report_name, report_type, report_groups)
    select 'Membership Reports', 'S', 'membership' from dual
    where not exists (select * from report_descripts where report_name = 'Membership Reports' and report_type = 'S')
/
