if exists (select * from sysobjects where name = 'mergeid' and type = 'P')
    drop procedure mergeid
go
create procedure mergeid @oldkey numeric(13,0), @newkey numeric(13,0) as
    update gifts set giftlnkkey = @newkey where giftlnkfil = 0 and giftlnkkey = @oldkey
go
