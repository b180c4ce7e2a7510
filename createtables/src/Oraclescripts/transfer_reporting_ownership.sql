create or replace procedure transfer_reporting_ownership as
    v_version varchar2(10);
begin
    select version into v_version from sysinfo;
end;
/
