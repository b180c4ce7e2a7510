if not exists (select * from report_descripts where report_name = 'Bio Reports' and report_type = 'S')
    insert into report_descripts (report_name, report_type, report_groups) values ('Bio Reports', 'S', 'bio')
go
