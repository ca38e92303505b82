-- PRC_INSERT_PARAMETER (PostgreSQL, for the SQL Server stand-in): 020 SerieDialog and TerminInsertDialog
-- stage one value (@folge, @name, @wert) of the area @bereich in ST_PARAMETER under the caller's login
-- (@ben_kurz, @anm_zeit), for the procedure that reads them (PRC_INSERT_SERIE_DEFINITION).
drop function if exists PRC_INSERT_PARAMETER;
create function PRC_INSERT_PARAMETER(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    bereich varchar default null,
    folge int default null,
    name varchar default null,
    wert varchar default null) returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_id int;
begin
    insert into ST_PARAMETER (PAR_BEN_KURZ, PAR_ANM_ZEIT, PAR_BEREICH, PAR_FOLGE, PAR_NAME, PAR_WERT)
    values (ben_kurz, date_trunc('second', anm_zeit), bereich, folge, name, wert)
    returning PAR_ID into v_id;
    return -v_id;
end $$;
