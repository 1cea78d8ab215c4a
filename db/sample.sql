-- Sample rows for trying the page: see README for the URLs.
INSERT INTO occupations VALUES ('OC01', 'Teacher'), ('OC02', 'Farmer') ON CONFLICT DO NOTHING;
INSERT INTO patients VALUES ('P1001', 'M', 'OC01'), ('P1002', 'F', NULL) ON CONFLICT DO NOTHING;
INSERT INTO doctorsettings VALUES ('D01', 'Y'), ('D02', 'N') ON CONFLICT DO NOTHING;
INSERT INTO consultations VALUES
    ('V100', 'P1001', 'D01', '2026-11-02 10:00', true),
    ('V101', 'P1001', 'D01', '2026-12-14 10:00', false),
    ('V102', 'P1001', 'D02', '2026-12-14 11:00', false),
    ('V200', 'P1002', 'D01', '2026-12-14 12:00', false)
ON CONFLICT DO NOTHING;
INSERT INTO pasthistory VALUES
    ('P1001', 'V100', 'D01', 1, E'Hypertension since 2019, on amlodipine.\n'),
    ('P1001', 'V100', 'D01', 2, E'Appendectomy in 2010.\n')
ON CONFLICT DO NOTHING;
