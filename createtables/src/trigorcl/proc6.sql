create or replace procedure proc6 as
    v_version varchar2(10);
begin
    select version into v_version from sysinfo;
end;
