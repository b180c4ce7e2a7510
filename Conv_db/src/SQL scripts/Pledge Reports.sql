if not exists (select * from report_descripts where report_name = 'Pledge Reports' and report_type = 'S')
    insert into report_descripts (report_name, report_type, report_groups) values ('Pledge Reports', 'S', 'pledge')
go
