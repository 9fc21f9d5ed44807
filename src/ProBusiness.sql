-- The database ProBusiness.mdb, made beside the program at build time: the tables, the saved
-- queries (kept in interogari as Access keeps its own, run by name) and the two nomenclatures.
-- The column order of each saved query is the one the forms read by index.
CREATE TABLE jud (jude INTEGER PRIMARY KEY, denjud TEXT NOT NULL);
CREATE TABLE nomfoju (foju TEXT COLLATE RTRIM PRIMARY KEY, denfoju TEXT NOT NULL);
CREATE TABLE profir (
    id INTEGER PRIMARY KEY, bifa YESNO NOT NULL DEFAULT 0, nume TEXT NOT NULL,
    foju TEXT COLLATE RTRIM REFERENCES nomfoju (foju), tipju TEXT COLLATE RTRIM DEFAULT '',
    jude INTEGER DEFAULT 0, ninm INTEGER DEFAULT 0, an INTEGER DEFAULT 0, codfiscal TEXT DEFAULT '0',
    nrang INTEGER NOT NULL DEFAULT 0, cs NUMERIC NOT NULL DEFAULT 0, ca NUMERIC NOT NULL DEFAULT 0,
    prb NUMERIC NOT NULL DEFAULT 0, topn TEXT, topj TEXT);
CREATE TABLE proreg (
    idf INTEGER NOT NULL REFERENCES profir (id), jude INTEGER REFERENCES jud (jude), localitate TEXT,
    strada TEXT, nr TEXT, bl TEXT, sc TEXT, et TEXT, ap TEXT, codp TEXT, telefon TEXT, fax TEXT,
    email TEXT, web TEXT);
CREATE TABLE procont (
    idf INTEGER NOT NULL REFERENCES profir (id), nume TEXT, functia TEXT, telefon TEXT, mobil TEXT,
    email TEXT);
CREATE TABLE proact (
    idf INTEGER NOT NULL REFERENCES profir (id), caen TEXT, activitate TEXT, descriere TEXT);
CREATE TABLE interogari (nume TEXT PRIMARY KEY, textsql TEXT NOT NULL);

INSERT INTO interogari VALUES
('IncarcaFirme', 'select bifa, id, nume, cs, ca, nrang, prb from profir order by nume'),
('SpFirme', 'select id, nume, foju, ifnull(rtrim(tipju), '''') || ''/'' || ifnull(jude, 0) || ''/'' || ifnull(ninm, 0) || ''/'' || ifnull(an, 0), codfiscal, nrang, cs, ca, prb, topn, topj from profir where id = @id'),
('SpAdrese', 'select jud.denjud, localitate, strada, nr, bl, sc, et, ap, codp, telefon, fax, email, web from proreg left join jud on jud.jude = proreg.jude where idf = @id'),
('SpContacteR', 'select nume, functia, telefon, mobil, email from procont where idf = @id'),
('SpActivitatiR', 'select caen, activitate, descriere from proact where idf = @id order by rowid'),
('SpActivitatiEn', 'select caen, activitate, descriere from proact where idf = @id order by rowid');

INSERT INTO jud VALUES
(1, 'Alba'), (2, 'Arad'), (3, 'Arges'), (4, 'Bacau'), (5, 'Bihor'), (6, 'Bistrita-Nasaud'),
(7, 'Botosani'), (8, 'Brasov'), (9, 'Braila'), (10, 'Buzau'), (11, 'Caras-Severin'), (12, 'Cluj'),
(13, 'Constanta'), (14, 'Covasna'), (15, 'Dambovita'), (16, 'Dolj'), (17, 'Galati'), (18, 'Gorj'),
(19, 'Harghita'), (20, 'Hunedoara'), (21, 'Ialomita'), (22, 'Iasi'), (23, 'Ilfov'),
(24, 'Maramures'), (25, 'Mehedinti'), (26, 'Mures'), (27, 'Neamt'), (28, 'Olt'), (29, 'Prahova'),
(30, 'Satu Mare'), (31, 'Salaj'), (32, 'Sibiu'), (33, 'Suceava'), (34, 'Teleorman'), (35, 'Timis'),
(36, 'Tulcea'), (37, 'Vaslui'), (38, 'Valcea'), (39, 'Vrancea'), (40, 'Bucuresti'),
(51, 'Calarasi'), (52, 'Giurgiu');

INSERT INTO nomfoju VALUES
('PF', 'Comerciant persoana fizica'), ('AF', 'Asociatie familiala'),
('SRL', 'Societate cu raspundere limitata'), ('SNC', 'Societate comerciala in nume colectiv'),
('SCS', 'Societate comerciala in comandita simpla'), ('RA', 'Regie autonoma'),
('OC1', 'Cooperativa mestesugareasca'), ('OC2', 'Cooperativa de consum'),
('OC3', 'Cooperativa de credit'), ('OC4', 'Societate cooperatista mestesugareasca'),
('OC5', 'Societate comerciala cooperatista pe actiuni'),
('OC6', 'Asociatie de organizatii cooperatiste mestesugaresti'), ('OC7', 'Alte asociatii'),
('SA', 'Societate pe actiuni'), ('CA', 'Cooperativa agricola'), ('SC', 'Societate cooperativa');
