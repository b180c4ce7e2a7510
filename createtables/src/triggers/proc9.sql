if exists (select * from sysobjects where name = 'proc9' and type = 'P')
    drop procedure proc9
go
create procedure proc9 as
    select version from sysinfo
go
