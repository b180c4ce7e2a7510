if exists (select * from sysobjects where name = 'delete_work_table_by_ownership' and type = 'P')
    drop procedure delete_work_table_by_ownership
go
create procedure delete_work_table_by_ownership as
    select version from sysinfo
go
