-- Firms made for the tests; Gama Agro has no register number, fiscal code or figures.
INSERT INTO profir (id, nume, foju, tipju, jude, ninm, an, codfiscal, nrang, cs, ca, prb, topn, topj) VALUES
(1, 'Alfa Construct', 'SRL', 'J', 40, 1234, 2005, '1234567', 25, 200, 1500000, 120000, '15', '3'),
(2, 'Beta Trans', 'SA', 'J', 12, 55, 1999, '7654321', 140, 90000, 8200000, 410000, '120', '7'),
(3, 'Gama Agro', 'PF', '', 0, 0, 0, '0', 0, 0, 0, 0, NULL, NULL),
(4, 'Delta Soft', 'SRL', 'J', 12, 88, 2015, '998877', 9, 200, 300000, 50000, NULL, NULL);
INSERT INTO proreg (idf, jude, localitate, strada, nr, bl, sc, et, ap, codp, telefon, fax, email, web) VALUES
(1, 40, 'Bucuresti', 'Str. Lunga', '5', 'A1', '2', '3', '14', '30123', '021-111', '021-112', 'office@alfa.ro; vanzari@alfa.ro', 'www.alfa.ro'),
(2, 12, 'Cluj-Napoca', 'Bd. Eroilor', '10', '', '', '', '', '400129', '0264-222', '', 'contact@beta.ro', 'beta.ro'),
(3, 1, 'Alba Iulia', 'Str. Mica', '', '', '', '', '', '', '', '', '', ''),
(4, 12, 'Turda', 'Str. Noua', '2', '', '', '', '', '401100', '0264-333', '', 'delta@soft.ro', '');
INSERT INTO proact VALUES (1, '4120', 'Lucrari de constructii', 'Cladiri'), (1, '4399', 'Alte lucrari', ''),
(2, '4941', 'Transporturi rutiere de marfuri', ''), (3, '0111', 'Cultivarea cerealelor', ''),
(4, '6201', 'Realizarea de software', '');
INSERT INTO procont VALUES (1, 'Ion Pop', 'Director', '0722', '0733', 'ion@alfa.ro');
