if exists (select * from sysobjects where name = 'transfer_table_ownership' and type = 'P')
    drop procedure transfer_table_ownership
go
create procedure transfer_table_ownership as
    select version from sysinfo
go
