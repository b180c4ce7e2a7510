create or replace procedure corebio_delete (p_corekey in number) as
begin
    delete from corebio where corekey = p_corekey;
end;
