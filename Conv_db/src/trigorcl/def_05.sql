create or replace trigger ti_def_gifts after insert on def_gifts
declare
    v_rows number;
begin
    select count(*) into v_rows from def_gifts;
    if v_rows > 1 then
        raise_application_error(-20001, 'def_gifts holds one row');
    end if;
end;
