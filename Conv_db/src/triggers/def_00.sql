if exists (select * from sysobjects where name = 'ti_def_corebio' and type = 'TR')
    drop trigger ti_def_corebio
go
create trigger ti_def_corebio on def_corebio for insert as
if (select count(*) from def_corebio) > 1
begin
    raiserror('def_corebio holds one row', 16, 1)
    rollback transaction
end
go
