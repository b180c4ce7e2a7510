insert into report_descripts (report_name, report_type, report_groups)
    select 'Mailing Reports', 'S', 'mailing' from dual
    where not exists (select * from report_descripts where report_name = 'Mailing Reports' and report_type = 'S')
/
