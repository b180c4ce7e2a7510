if not exists (select * from report_descripts where report_name = 'Prospect Tracking Reports' and report_type = 'S')
    insert into report_descripts (report_name, report_type, report_groups) values ('Prospect Tracking Reports', 'S', 'prospect')
go
