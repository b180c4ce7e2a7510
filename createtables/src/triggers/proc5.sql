if exists (select * from sysobjects where name = 'proc5' and type = 'P')
    drop procedure proc5
go
create procedure proc5 as
    select version from sysinfo
go
