create or replace trigger ti_def_corebio after insert on def_corebio
declare
    v_rows number;
begin
    select count(*) into v_rows from def_corebio;
    if v_rows > 1 then
        raise_application_error(-20001, 'def_corebio holds one row');
    end if;
end;
