insert into report_descripts (report_name, report_type, report_groups)
    select 'Pledge Reports', 'S', 'pledge' from dual
    where not exists (select * from report_descripts where report_name = 'Pledge Reports' and report_type = 'S')
/
