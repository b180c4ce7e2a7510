if exists (select * from sysobjects where name = 'ti_def_attribute' and type = 'TR')
    drop trigger ti_def_attribute
go
create trigger ti_def_attribute on def_attribute for insert as
if (select count(*) from def_attribute) > 1
begin
    raiserror('def_attribute holds one row', 16, 1)
    rollback transaction
end
go
