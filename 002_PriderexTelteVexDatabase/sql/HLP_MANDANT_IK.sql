-- Helper (PostgreSQL, for the SQL Server stand-in): the MAN_ID of the client whose IK is p_ik, or null
-- when p_ik names no client. An empty p_ik (the practice's own IK while it has none, 020's
-- Database.Mandant) is the client without IK, else the first client.
drop function if exists HLP_MANDANT_IK;
create function HLP_MANDANT_IK(p_ik varchar) returns int
language sql stable as $$
    select coalesce(min(m.MAN_ID) filter (where coalesce(m.MAN_IK, '') = coalesce(p_ik, '')),
                    min(m.MAN_ID) filter (where coalesce(p_ik, '') = ''))
    from ST_MANDANT m where coalesce(m.MAN_STATUS, 'A') <> 'D';
$$;
