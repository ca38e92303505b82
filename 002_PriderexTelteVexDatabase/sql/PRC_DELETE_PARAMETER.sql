-- PRC_DELETE_PARAMETER (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog and TerminInsertDialog
-- remove the values of the area @bereich that the caller's login staged in ST_PARAMETER.
drop function if exists PRC_DELETE_PARAMETER;
create function PRC_DELETE_PARAMETER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    bereich varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
begin
    delete from ST_PARAMETER p
    where p.PAR_BEREICH = bereich and upper(coalesce(p.PAR_BEN_KURZ, '')) = upper(coalesce(ben_kurz, ''))
      and p.PAR_ANM_ZEIT is not distinct from date_trunc('second', anm_zeit);
    return 0;
end $$;
