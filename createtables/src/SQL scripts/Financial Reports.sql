if not exists (select * from report_descripts where report_name = 'Financial Reports' and report_type = 'S')
    insert into report_descripts (report_name, report_type, report_groups) values ('Financial Reports', 'S', 'financial')
go
