create or replace procedure mergeid (p_oldkey in number, p_newkey in number) as
begin
    update gifts set giftlnkkey = p_newkey where giftlnkfil = 0 and giftlnkkey = p_oldkey;
end;
