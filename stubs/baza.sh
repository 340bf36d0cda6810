#!/bin/sh
# Makes the stand-in company database on the local PostgreSQL (run as root): the role and database
# that the default JK_POLACZENIE names, then stubs/baza.sql.
cd "$(dirname "$0")"
su postgres -c "psql -qc \"CREATE ROLE optima LOGIN PASSWORD 'optima'\"" 2>/dev/null
su postgres -c "createdb -O optima optima_firma" 2>/dev/null
PGPASSWORD=optima psql -q -h localhost -U optima -d optima_firma -v ON_ERROR_STOP=1 -f baza.sql
