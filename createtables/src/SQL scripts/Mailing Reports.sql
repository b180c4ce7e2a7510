if not exists (select * from report_descripts where report_name = 'Mailing Reports' and report_type = 'S')
    insert into report_descripts (report_name, report_type, report_groups) values ('Mailing Reports', 'S', 'mailing')
go
