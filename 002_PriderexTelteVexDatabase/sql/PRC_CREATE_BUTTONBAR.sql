-- PRC_CREATE_BUTTONBAR (PostgreSQL, for the SQL Server stand-in): 020 ButtonBarForm gives a user without
-- buttons the default quick-access buttons of the product @produkt (the keys and icon indexes
-- ButtonBarForm.Add knows), in the default group.
drop function if exists PRC_CREATE_BUTTONBAR;
create function PRC_CREATE_BUTTONBAR(
    ben_kurz varchar default null,
    anm_zeit timestamp default null,
    produkt varchar default 'TelteVex') returns int
language plpgsql as $$
#variable_conflict use_variable
declare
    v_ben_id int := (select min(u.BEN_ID) from ST_BENUTZER u where upper(u.BEN_KURZ) = upper(ben_kurz));
begin
    if v_ben_id is null or exists (select 1 from ST_BUTTONBAR b where b.BAR_BEN_ID = v_ben_id) then
        return 0;
    end if;
    insert into ST_BUTTONBAR (BAR_BEN_ID, BAR_GROUP, BAR_FOLGE, BAR_KEY, BAR_TAG, BAR_TEXT, BAR_IMAGE)
    select v_ben_id, null, d.folge, d.key, null, d.key, d.image
    from (values (1, 'Tagesansicht', 0), (2, 'Kalender', 1), (3, 'Termine', 2), (4, 'Serien', 15), (5, 'Verordnungen', 3),
                 (6, 'Patienten', 4), (7, 'Mitarbeiter', 5), (8, 'Räume', 6), (9, 'Leistungen', 10)) d (folge, key, image);
    return 0;
end $$;
