-- Stand-in for the .NET stored procedure ClrReader, which Oracle's .NET extension runs and which can't be had here:
-- a PL/SQL procedure that reads EMP's row 7369 cnt times inside the database, as the SQL button does from the client.
CREATE OR REPLACE PROCEDURE ClrReader(cnt IN NUMBER) AS
    emp_row EMP%ROWTYPE;
BEGIN
    FOR i IN 1 .. cnt LOOP
        SELECT * INTO emp_row FROM EMP WHERE EMPNO = 7369;
    END LOOP;
END;
/
