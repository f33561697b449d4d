-- Program options (opt.dco): English and SI units.
CREATE TABLE options (id INTEGER, opt_code TEXT, opt_value TEXT);
INSERT INTO options VALUES (1, 'PROGLANG_S', 'English');
INSERT INTO options VALUES (2, 'PROGLANG_I', '1');
INSERT INTO options VALUES (3, 'PRINTLANG_S', 'English');
INSERT INTO options VALUES (4, 'PRINTLANG_I', '1');
INSERT INTO options VALUES (5, 'PROGUNIT_S', 'SI');
INSERT INTO options VALUES (6, 'PROGUNIT_I', '0');
INSERT INTO options VALUES (7, 'PRINTUNIT_S', 'SI');
INSERT INTO options VALUES (8, 'PRINTUNIT_I', '0');
INSERT INTO options VALUES (9, 'EVAPSAT', '0');
INSERT INTO options VALUES (10, 'CONDSAT', '0');
