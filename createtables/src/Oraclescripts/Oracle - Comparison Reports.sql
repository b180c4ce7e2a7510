insert into report_descripts (report_name, report_type, report_groups)
    select 'Comparison Reports', 'S', 'comparison' from dual
    where not exists (select * from report_descripts where report_name = 'Comparison Reports' and report_type = 'S')
/
