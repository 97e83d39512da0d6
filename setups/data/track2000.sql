-- The Renlavik database template (track2000.mdb). Jet in the original; here it is SQLite, which
-- the DAO stand-in in stubs/ opens. Column orders matter where the code reads SELECT * by position;
-- names compare without regard to case, as Jet compares text.
CREATE TABLE setupdata (folder TEXT, storeid TEXT, entryid TEXT);
CREATE TABLE company (comp_id INTEGER PRIMARY KEY AUTOINCREMENT, name TEXT COLLATE NOCASE);
CREATE TABLE project (proj_id INTEGER PRIMARY KEY AUTOINCREMENT, name TEXT COLLATE NOCASE, originator TEXT, status TEXT,
    turnover INTEGER, opportunity INTEGER, description TEXT, startdate DATE, enddate DATE, completed BIT);
CREATE TABLE email (mail_id INTEGER PRIMARY KEY AUTOINCREMENT, comp_id INTEGER, proj_id INTEGER, subject TEXT,
    sender TEXT, recipient TEXT, mail_date DATE, incoming BIT, entryid TEXT, orig_entryid TEXT);
CREATE TABLE appointment (app_id INTEGER PRIMARY KEY AUTOINCREMENT, comp_id INTEGER, proj_id INTEGER, subject TEXT,
    creator TEXT, contact TEXT, start_date DATE, end_date DATE, entryid TEXT, orig_entryid TEXT);
CREATE TABLE task (task_id INTEGER PRIMARY KEY AUTOINCREMENT, comp_id INTEGER, proj_id INTEGER, subject TEXT,
    owner TEXT, contact TEXT, start_date DATE, due_date DATE, entryid TEXT, orig_entryid TEXT);
CREATE TABLE notitie (note_id INTEGER PRIMARY KEY AUTOINCREMENT, comp_id INTEGER, proj_id INTEGER, creator TEXT,
    note_text TEXT, note_date DATE);
CREATE TABLE document (doc_id INTEGER PRIMARY KEY AUTOINCREMENT, comp_id INTEGER, proj_id INTEGER, title TEXT,
    author TEXT, location TEXT, doc_date DATE);
