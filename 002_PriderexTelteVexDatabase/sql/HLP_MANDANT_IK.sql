-- Helper (PostgreSQL, for the SQL Server stand-in): the MAN_ID of the client whose IK is p_ik, or null
-- when p_ik is empty or names no client.
drop function if exists HLP_MANDANT_IK;
create function HLP_MANDANT_IK(p_ik varchar) returns int
language sql stable as $$
    select min(m.MAN_ID) from ST_MANDANT m where coalesce(p_ik, '') <> '' and m.MAN_IK = p_ik and coalesce(m.MAN_STATUS, 'A') <> 'D';
$$;
