if exists (select * from sysobjects where name = 'proc22' and type = 'P')
    drop procedure proc22
go
create procedure proc22 as
    select version from sysinfo
go
