-- The empty project template (pba.dcp) that File > Save copies to a new .dca file.
CREATE TABLE project (Id INTEGER, pcode TEXT, pstr TEXT);
