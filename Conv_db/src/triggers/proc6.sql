if exists (select * from sysobjects where name = 'proc6' and type = 'P')
    drop procedure proc6
go
create procedure proc6 as
    select version from sysinfo
go
