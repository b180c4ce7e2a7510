if exists (select * from sysobjects where name = 'proc16' and type = 'P')
    drop procedure proc16
go
create procedure proc16 as
    select version from sysinfo
go
