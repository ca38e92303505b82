-- PRC_INSERT_SERIE (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog's series command,
-- the same as PRC_INSERT_SERIE_DEFINITION without colour and SMS.
drop function if exists PRC_INSERT_SERIE;
create function PRC_INSERT_SERIE(
    ben_kurz varchar default null, anm_zeit varchar default null, typ int default null,
    muster varchar default null, inout beginn timestamp default null, dauer int default null,
    ende timestamp default null, status varchar default null, hausbesuch boolean default null,
    wegegeld boolean default null, betreff varchar default null, text varchar default null,
    force boolean default null, out retvalue int)
language plpgsql as $$
#variable_conflict use_variable
begin
    select d.beginn, d.retvalue into beginn, retvalue
    from PRC_INSERT_SERIE_DEFINITION(ben_kurz => ben_kurz, anm_zeit => anm_zeit, typ => typ, muster => muster,
        beginn => beginn, dauer => dauer, ende => ende, status => status, hausbesuch => hausbesuch,
        wegegeld => wegegeld, betreff => betreff, text => text, force => force) d;
end $$;
