-- Schema of the tables the Past & Personal History page reads and writes.
CREATE TABLE IF NOT EXISTS occupations (
    occupationcode text PRIMARY KEY,
    occupation text NOT NULL
);
CREATE TABLE IF NOT EXISTS patients (
    pt_no text PRIMARY KEY,
    ptc_sex char(1) NOT NULL,
    occupationcode text REFERENCES occupations
);
CREATE TABLE IF NOT EXISTS maritalstatus (
    maritalstatuscode text PRIMARY KEY,
    maritalstatus text NOT NULL,
    sortorder integer NOT NULL
);
CREATE TABLE IF NOT EXISTS personalhistory (
    pt_no text PRIMARY KEY REFERENCES patients,
    highesteducation text,
    maritalstatuscode text REFERENCES maritalstatus,
    numberofsons integer NOT NULL DEFAULT 0,
    numberofdaughters integer NOT NULL DEFAULT 0,
    noofpregnancy integer NOT NULL DEFAULT 0,
    notesonpersonalhistory text,
    physicalstrength text,
    psycologicalstrength text,
    sexualactivity text,
    usercode text NOT NULL
);
-- one consultation per visit; a closed one can no longer be edited
CREATE TABLE IF NOT EXISTS consultations (
    visitno text PRIMARY KEY,
    pt_no text NOT NULL REFERENCES patients,
    docode text NOT NULL,
    visitdate timestamp NOT NULL,
    closed boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS pasthistory (
    pt_no text NOT NULL REFERENCES patients,
    visitno text NOT NULL,
    docode text NOT NULL,
    lineno integer NOT NULL,
    pasthistory text NOT NULL,
    PRIMARY KEY (visitno, docode, lineno)
);
-- LoadHistory 'Y': show the previous visit's past history when this visit has none
CREATE TABLE IF NOT EXISTS doctorsettings (
    docode text PRIMARY KEY,
    loadhistory char(1) NOT NULL DEFAULT 'N'
);
INSERT INTO maritalstatus VALUES ('S', 'Single', 1), ('M', 'Married', 2), ('D', 'Divorced', 3), ('W', 'Widowed', 4)
ON CONFLICT DO NOTHING;
