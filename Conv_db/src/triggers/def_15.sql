if exists (select * from sysobjects where name = 'ti_def_rating' and type = 'TR')
    drop trigger ti_def_rating
go
create trigger ti_def_rating on def_rating for insert as
if (select count(*) from def_rating) > 1
begin
    raiserror('def_rating holds one row', 16, 1)
    rollback transaction
end
go
