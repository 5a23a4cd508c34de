-- A few example rows for trying the programs by hand (text as the ERP stores it).
INSERT INTO sandeliai VALUES (1, 'Centrinis sandëlis', NULL), (2, 'Ðiauliø sandëlis', NULL);
INSERT INTO dar VALUES (1, 'Jonas', 'Jonaitis', 'D0001', NULL), (2, 'Petras', 'Petraitis', NULL, NULL);
INSERT INTO pg_zodynas VALUES (1, 'Elektriniai árankiai');
INSERT INTO pg_seima VALUES (1, 1);
INSERT INTO pr_zodynas VALUES (1, 'Gràþtas'), (2, 'Pjûklas');
INSERT INTO goods_v VALUES (1, 'GR-100', 1, 3, 'vnt', 1), (2, 'PJ-200', 2, 3, 'vnt', 1);
INSERT INTO scd_lipd VALUES (1, 'T0001');
INSERT INTO tu_registr (darid, prid, date, `add`, user, paid) VALUES (1, 1, '2026-01-05', 3, 1, 1), (1, 2, '2026-01-05', 3, 1, 1);
INSERT INTO tu_registr_reg VALUES ('K12345', '1'), ('T54321', '2');
