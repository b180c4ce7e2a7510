if exists (select * from sysobjects where name = 'corebio_delete' and type = 'P')
    drop procedure corebio_delete
go
create procedure corebio_delete @corekey numeric(13,0) as
    delete from corebio where corekey = @corekey
go
