-- The EMP table that the form reads and edits, with a handful of invented employees.
CREATE TABLE emp (
    empno    numeric(4) PRIMARY KEY,
    ename    varchar(10),
    hiredate date,
    sal      numeric(7, 2),
    deptno   numeric(2)
);

INSERT INTO emp VALUES
    (7101, 'AOKI',   '1990-04-01', 3000, 10),
    (7102, 'BABA',   '1992-10-15', 1800, 20),
    (7103, 'CHIBA',  '1995-06-01', 2450, 20),
    (7104, 'DOI',    '2001-01-10', 1250, 30),
    (7105, 'ENDO',   '2008-09-30',  950, 30);
