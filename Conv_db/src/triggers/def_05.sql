if exists (select * from sysobjects where name = 'ti_def_gifts' and type = 'TR')
    drop trigger ti_def_gifts
go
create trigger ti_def_gifts on def_gifts for insert as
if (select count(*) from def_gifts) > 1
begin
    raiserror('def_gifts holds one row', 16, 1)
    rollback transaction
end
go
