-- Jalmeno sample firm database. Build: sqlite3 FirmData.JalmenoDB < FirmData.sql
-- Jalmeno: minimal SQLite schema. Conventions: text NOT NULL DEFAULT '' (code throws on DBNull);
-- Access Date/Time as TEXT 'YYYY-MM-DD HH:MM:SS', time-only as '1899-12-30 HH:MM:SS';
-- Yes/No as 0/1; id 1 in geo/lookup tables = "<empty>" placeholder with '' texts.
PRAGMA foreign_keys = ON;

-- multi-language lookups (id, textA, textR, textE)
CREATE TABLE address_name      (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '');
CREATE TABLE address_notes     (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '');
CREATE TABLE communication_type(id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '');
CREATE TABLE flat              (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '');
CREATE TABLE job               (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '');
CREATE TABLE legal_form        (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '');
CREATE TABLE head_org          (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '');
CREATE TABLE property_form     (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '');
CREATE TABLE general_activity  (id INTEGER PRIMARY KEY CHECK (id <> 0), textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '');
CREATE TABLE trade_marks_type  (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '');
CREATE TABLE workers_count     (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '');

-- geo lookups with sort keys
CREATE TABLE country   (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '', sortA TEXT NOT NULL DEFAULT '', sortR TEXT NOT NULL DEFAULT '', sortE TEXT NOT NULL DEFAULT '');
CREATE TABLE marz      (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '', sortA TEXT NOT NULL DEFAULT '', sortR TEXT NOT NULL DEFAULT '', sortE TEXT NOT NULL DEFAULT '');
CREATE TABLE town      (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '', sortA TEXT NOT NULL DEFAULT '', sortR TEXT NOT NULL DEFAULT '', sortE TEXT NOT NULL DEFAULT '');
CREATE TABLE community (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '', sortA TEXT NOT NULL DEFAULT '', sortR TEXT NOT NULL DEFAULT '', sortE TEXT NOT NULL DEFAULT '');
CREATE TABLE district  (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '', sortA TEXT NOT NULL DEFAULT '', sortR TEXT NOT NULL DEFAULT '', sortE TEXT NOT NULL DEFAULT '');
CREATE TABLE street    (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '', sortA TEXT NOT NULL DEFAULT '', sortR TEXT NOT NULL DEFAULT '', sortE TEXT NOT NULL DEFAULT '');
CREATE TABLE street_old(id INTEGER PRIMARY KEY REFERENCES street(id), textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '', sortA TEXT NOT NULL DEFAULT '', sortR TEXT NOT NULL DEFAULT '', sortE TEXT NOT NULL DEFAULT '');
CREATE TABLE house     (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '', sortA TEXT NOT NULL DEFAULT '', sortR TEXT NOT NULL DEFAULT '', sortE TEXT NOT NULL DEFAULT '');

CREATE TABLE firm_main (
  id                  INTEGER PRIMARY KEY,                 -- RegNo
  company_nameA TEXT NOT NULL DEFAULT '', company_nameR TEXT NOT NULL DEFAULT '', company_nameE TEXT NOT NULL DEFAULT '',
  ratingA INTEGER NOT NULL DEFAULT 0, ratingR INTEGER NOT NULL DEFAULT 0, ratingE INTEGER NOT NULL DEFAULT 0,
  privileged          BOOLEAN NOT NULL DEFAULT 0,
  sortA TEXT NOT NULL DEFAULT '', sortR TEXT NOT NULL DEFAULT '', sortE TEXT NOT NULL DEFAULT '',
  status              INTEGER NOT NULL DEFAULT 0,
  property_form_id    INTEGER NOT NULL REFERENCES property_form(id),
  legal_form_id       INTEGER NOT NULL REFERENCES legal_form(id),
  head_org_id         INTEGER NOT NULL REFERENCES head_org(id),
  workers_count_id    INTEGER NOT NULL REFERENCES workers_count(id),
  general_activity_id INTEGER NOT NULL DEFAULT 0,          -- 0 = none, else general_activity.id
  other_infoA TEXT NOT NULL DEFAULT '', other_infoR TEXT NOT NULL DEFAULT '', other_infoE TEXT NOT NULL DEFAULT '',
  year_estable        INTEGER NOT NULL DEFAULT 0,
  logo                BLOB,
  "alter"             TEXT    NOT NULL DEFAULT '',
  last_update_date    DATETIME NOT NULL DEFAULT '2001-01-01 00:00:00',
  comment             INTEGER NOT NULL DEFAULT -1,
  importer            BOOLEAN NOT NULL DEFAULT 0,
  exporter            BOOLEAN NOT NULL DEFAULT 0
);

CREATE TABLE address (
  firm_main_id     INTEGER NOT NULL REFERENCES firm_main(id),
  flat_id          INTEGER NOT NULL REFERENCES flat(id),
  house_id         INTEGER NOT NULL REFERENCES house(id),
  address_name_id  INTEGER NOT NULL REFERENCES address_name(id),
  address_notes_id INTEGER NOT NULL REFERENCES address_notes(id),
  street_id        INTEGER NOT NULL REFERENCES street(id),
  community_id     INTEGER NOT NULL REFERENCES community(id),
  town_id          INTEGER NOT NULL REFERENCES town(id),
  marz_id          INTEGER NOT NULL REFERENCES marz(id),
  country_id       INTEGER NOT NULL REFERENCES country(id),
  district_id      INTEGER NOT NULL REFERENCES district(id),
  zipcode          TEXT    NOT NULL DEFAULT '',
  orderingA        INTEGER NOT NULL,
  orderingR        INTEGER NOT NULL DEFAULT 0,
  orderingE        INTEGER NOT NULL DEFAULT 0,
  PRIMARY KEY (firm_main_id, orderingA)
);

CREATE TABLE company_exec (
  id INTEGER PRIMARY KEY, firm_main_id INTEGER NOT NULL REFERENCES firm_main(id),
  nameA TEXT NOT NULL DEFAULT '', nameR TEXT NOT NULL DEFAULT '', nameE TEXT NOT NULL DEFAULT '',
  surnameA TEXT NOT NULL DEFAULT '', surnameR TEXT NOT NULL DEFAULT '', surnameE TEXT NOT NULL DEFAULT '',
  fathernameA TEXT NOT NULL DEFAULT '', fathernameR TEXT NOT NULL DEFAULT '', fathernameE TEXT NOT NULL DEFAULT '',
  exec_descriptionA TEXT NOT NULL DEFAULT '', exec_descriptionR TEXT NOT NULL DEFAULT '', exec_descriptionE TEXT NOT NULL DEFAULT '',
  ordering INTEGER NOT NULL DEFAULT 0
);

CREATE TABLE personal_phone (
  id INTEGER PRIMARY KEY, firm_main_id INTEGER NOT NULL, address_ordering INTEGER NOT NULL,
  job_id INTEGER NOT NULL REFERENCES job(id),
  workhour_start DATETIME, workhour_end DATETIME,          -- both NULL or both '1899-12-30 HH:MM:SS'
  ordering INTEGER NOT NULL DEFAULT 0,
  FOREIGN KEY (firm_main_id, address_ordering) REFERENCES address(firm_main_id, orderingA),
  CHECK ((workhour_start IS NULL) = (workhour_end IS NULL))
);
CREATE TABLE personal_fax (
  id INTEGER PRIMARY KEY, firm_main_id INTEGER NOT NULL, address_ordering INTEGER NOT NULL,
  job_id INTEGER NOT NULL REFERENCES job(id),
  workhour_start DATETIME, workhour_end DATETIME,
  ordering INTEGER NOT NULL DEFAULT 0,
  FOREIGN KEY (firm_main_id, address_ordering) REFERENCES address(firm_main_id, orderingA),
  CHECK ((workhour_start IS NULL) = (workhour_end IS NULL))
);
CREATE TABLE personal_url (
  id INTEGER PRIMARY KEY, firm_main_id INTEGER NOT NULL, address_ordering INTEGER NOT NULL,
  job_id INTEGER NOT NULL REFERENCES job(id), ordering INTEGER NOT NULL DEFAULT 0,
  FOREIGN KEY (firm_main_id, address_ordering) REFERENCES address(firm_main_id, orderingA)
);
CREATE TABLE personal_mail (
  id INTEGER PRIMARY KEY, firm_main_id INTEGER NOT NULL, address_ordering INTEGER NOT NULL,
  job_id INTEGER NOT NULL REFERENCES job(id), ordering INTEGER NOT NULL DEFAULT 0,
  FOREIGN KEY (firm_main_id, address_ordering) REFERENCES address(firm_main_id, orderingA)
);
CREATE TABLE telephone (
  personal_id INTEGER NOT NULL REFERENCES personal_phone(id),
  country_code TEXT NOT NULL DEFAULT '', city_code TEXT NOT NULL DEFAULT '', number TEXT NOT NULL DEFAULT '',
  communication_type_id INTEGER NOT NULL REFERENCES communication_type(id),
  ordering INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE fax (
  personal_id INTEGER NOT NULL REFERENCES personal_fax(id),
  country_code TEXT NOT NULL DEFAULT '', city_code TEXT NOT NULL DEFAULT '', number TEXT NOT NULL DEFAULT '',
  communication_type_id INTEGER NOT NULL REFERENCES communication_type(id),
  ordering INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE url    (personal_id INTEGER NOT NULL REFERENCES personal_url(id),  text TEXT NOT NULL DEFAULT '', ordering INTEGER NOT NULL DEFAULT 0);
CREATE TABLE e_mail (personal_id INTEGER NOT NULL REFERENCES personal_mail(id), text TEXT NOT NULL DEFAULT '', ordering INTEGER NOT NULL DEFAULT 0);
CREATE TABLE other_comm (
  firm_main_id INTEGER NOT NULL REFERENCES firm_main(id),
  textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '',
  url TEXT NOT NULL DEFAULT '',
  type INTEGER NOT NULL,                                   -- En_ManagerDesc: 6 social, 7 online ordering, 8 apps
  ordering INTEGER NOT NULL DEFAULT 0
);

CREATE TABLE working_days (
  RegNo INTEGER NOT NULL REFERENCES firm_main(id),
  Mon INTEGER NOT NULL DEFAULT 0, Tue INTEGER NOT NULL DEFAULT 0, Wed INTEGER NOT NULL DEFAULT 0,
  Thu INTEGER NOT NULL DEFAULT 0, Fri INTEGER NOT NULL DEFAULT 0, Sat INTEGER NOT NULL DEFAULT 0,
  Sun INTEGER NOT NULL DEFAULT 0,                           -- 0 none, 1 off, 2 semi, 3 working
  WorkStart DATETIME NOT NULL, WorkEnd DATETIME NOT NULL,   -- '1899-12-30 HH:MM:SS'
  BeginBreak DATETIME NOT NULL, EndBreak DATETIME NOT NULL
);

CREATE TABLE trade_marks (
  id INTEGER PRIMARY KEY,
  nameA TEXT NOT NULL DEFAULT '', nameR TEXT NOT NULL DEFAULT '', nameE TEXT NOT NULL DEFAULT '',
  name_main_lang TEXT NOT NULL DEFAULT '',
  country_id INTEGER NOT NULL REFERENCES country(id)
);
CREATE TABLE firm_mark (
  id INTEGER PRIMARY KEY,
  firm_main_id INTEGER NOT NULL REFERENCES firm_main(id),
  trade_marks_id INTEGER NOT NULL REFERENCES trade_marks(id),
  trade_marks_type_id INTEGER NOT NULL REFERENCES trade_marks_type(id),
  ordering INTEGER NOT NULL DEFAULT 0                       -- the mark's rating
);
CREATE TABLE currency (
  id INTEGER PRIMARY KEY,
  nameA TEXT NOT NULL DEFAULT '', nameR TEXT NOT NULL DEFAULT '', nameE TEXT NOT NULL DEFAULT '',
  codeA TEXT NOT NULL DEFAULT '', codeR TEXT NOT NULL DEFAULT '', codeE TEXT NOT NULL DEFAULT ''
);
CREATE TABLE yearly_turnover (
  firm_main_id INTEGER NOT NULL REFERENCES firm_main(id),
  year INTEGER NOT NULL,
  turnover NUMERIC NOT NULL,                                -- keep numeric (Decimal, culture-safe)
  currency_id INTEGER NOT NULL REFERENCES currency(id)
);

-- offer classifiers; ordering* are zero-padded text keys compared as strings
CREATE TABLE offer_bd_sub1 (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '',
  orderingA TEXT NOT NULL, orderingR TEXT NOT NULL, orderingE TEXT NOT NULL);
CREATE TABLE offer_bd_sub2 (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '',
  orderingA TEXT NOT NULL, orderingR TEXT NOT NULL, orderingE TEXT NOT NULL,
  offer_bd_sub1_id INTEGER NOT NULL REFERENCES offer_bd_sub1(id));
CREATE TABLE offer_bd_sub3 (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '',
  orderingA TEXT NOT NULL, orderingR TEXT NOT NULL, orderingE TEXT NOT NULL,
  offer_bd_sub2_id INTEGER NOT NULL REFERENCES offer_bd_sub2(id));
CREATE TABLE offers_bd (
  firm_main_id INTEGER NOT NULL REFERENCES firm_main(id),
  offer_bd_sub3_id INTEGER NOT NULL REFERENCES offer_bd_sub3(id),
  type INTEGER NOT NULL,                                    -- 1 main, other = additional
  PRIMARY KEY (firm_main_id, offer_bd_sub3_id, type));
CREATE TABLE offer_YP_sub1 (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '',
  orderingA TEXT NOT NULL, orderingR TEXT NOT NULL, orderingE TEXT NOT NULL);
CREATE TABLE offer_YP_sub2 (id INTEGER PRIMARY KEY, textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '',
  orderingA TEXT NOT NULL, orderingR TEXT NOT NULL, orderingE TEXT NOT NULL,
  offer_YP_sub1_id INTEGER NOT NULL REFERENCES offer_YP_sub1(id));
CREATE TABLE offer_YP_sub3 (id INTEGER PRIMARY KEY CHECK (id <> 0),   -- 0 = "nothing selected" sentinel
  textA TEXT NOT NULL DEFAULT '', textR TEXT NOT NULL DEFAULT '', textE TEXT NOT NULL DEFAULT '',
  orderingA TEXT NOT NULL, orderingR TEXT NOT NULL, orderingE TEXT NOT NULL,
  offer_YP_sub2_id INTEGER NOT NULL REFERENCES offer_YP_sub2(id));
CREATE TABLE offers_YP (
  firm_main_id INTEGER NOT NULL REFERENCES firm_main(id),
  offer_YP_sub3_id INTEGER NOT NULL REFERENCES offer_YP_sub3(id),
  type INTEGER NOT NULL,
  PRIMARY KEY (firm_main_id, offer_YP_sub3_id, type));

-- see-too links, read by GetSeeToo2/GetSeeToo3 (Form_Search.SeeTooAndOfferBD.vb)
CREATE TABLE bd_see_too2 (offer_bd_sub2_id INTEGER NOT NULL REFERENCES offer_bd_sub2(id), offer_bd_sub2_id_to INTEGER NOT NULL REFERENCES offer_bd_sub2(id));
CREATE TABLE bd_see_too3 (offer_bd_sub3_id INTEGER NOT NULL REFERENCES offer_bd_sub3(id), offer_bd_sub3_id_to INTEGER NOT NULL REFERENCES offer_bd_sub3(id));
CREATE TABLE YP_see_too2 (offer_YP_sub2_id INTEGER NOT NULL REFERENCES offer_YP_sub2(id), offer_YP_sub2_id_to INTEGER NOT NULL REFERENCES offer_YP_sub2(id));
CREATE TABLE YP_see_too3 (offer_YP_sub3_id INTEGER NOT NULL REFERENCES offer_YP_sub3(id), offer_YP_sub3_id_to INTEGER NOT NULL REFERENCES offer_YP_sub3(id));

BEGIN;

-- lookups: id 1 is the "<empty>" placeholder
INSERT INTO address_name VALUES
(1,'','',''),
(2,'Գլխավոր գրասենյակ','Главный офис','Head office'),
(3,'Մասնաճյուղ','Филиал','Branch');
INSERT INTO address_notes VALUES
(1,'','',''),
(2,'Մուտքը բակից','Вход со двора','Entrance from the yard');
INSERT INTO communication_type VALUES
(1,'','',''),
(2,'հեռ.','тел.','tel.'),
(3,'բջջ.','моб.','mob.'),
(4,'ֆաքս','факс','fax'),
(5,'հեռ./ֆաքս','тел./факс','tel./fax');
INSERT INTO flat VALUES
(1,'','',''),
(2,'գրասենյակ 3','офис 3','office 3'),
(3,'գրասենյակ 14','офис 14','office 14');
INSERT INTO job VALUES
(1,'','',''),
(2,'Ընդունարան','Приёмная','Reception'),
(3,'Վաճառքի բաժին','Отдел продаж','Sales department'),
(4,'Հաշվապահություն','Бухгалтерия','Accounting');
INSERT INTO legal_form VALUES
(1,'','',''),
(2,'ՍՊԸ','ООО','LLC'),
(3,'ՓԲԸ','ЗАО','CJSC'),
(4,'ԲԲԸ','ОАО','OJSC'),
(5,'ԱՁ','ИП','Individual entrepreneur');
INSERT INTO head_org VALUES
(1,'','',''),
(2,'Արդյունաբերողների միություն','Союз промышленников','Union of Manufacturers');
INSERT INTO property_form VALUES
(1,'','',''),
(2,'Մասնավոր','Частная','Private'),
(3,'Պետական','Государственная','State'),
(4,'Խառը','Смешанная','Mixed');
INSERT INTO general_activity VALUES
(1,'','',''),
(2,'Արտադրություն','Производство','Production'),
(3,'Առևտուր','Торговля','Trade'),
(4,'Ծառայություններ','Услуги','Services');
INSERT INTO trade_marks_type VALUES
(1,'','',''),
(2,'Արտադրող','Производитель','Producer'),
(3,'Պաշտոնական դիստրիբյուտոր','Официальный дистрибьютор','Official distributor'),
(4,'Դիլեր','Дилер','Dealer');
INSERT INTO workers_count VALUES
(1,'','',''),
(2,'1-10','1-10','1-10'),
(3,'11-50','11-50','11-50'),
(4,'51-250','51-250','51-250'),
(5,'250-ից ավելի','более 250','over 250');

-- geography: 39 Armenia and 40 Artsakh are required by start-up
INSERT INTO country VALUES
(1,'','','','','',''),
(39,'Հայաստան','Армения','Armenia','Հայաստան','Армения','Armenia'),
(40,'Հայաստան, Արցախ (Լեռնային Ղարաբաղ)','Армения, Арцах (Нагорный Карабах)','Armenia, Artsakh (Nagorno-Karabakh)','Հայաստան, Արցախ (Լեռնային Ղարաբաղ)','Армения, Арцах (Нагорный Карабах)','Armenia, Artsakh (Nagorno-Karabakh)'),
(41,'Ռուսաստան','Россия','Russia','Ռուսաստան','Россия','Russia'),
(42,'Գերմանիա','Германия','Germany','Գերմանիա','Германия','Germany');
INSERT INTO marz VALUES
(1,'','','','','',''),
(2,'Երևան','Ереван','Yerevan','Երևան','Ереван','Yerevan'),
(3,'Կոտայք','Котайк','Kotayk','Կոտայք','Котайк','Kotayk'),
(4,'Շիրակ','Ширак','Shirak','Շիրակ','Ширак','Shirak'),
(5,'Գեղարքունիք','Гегаркуник','Gegharkunik','Գեղարքունիք','Гегаркуник','Gegharkunik'),
(6,'Ստեփանակերտ','Степанакерт','Stepanakert','Ստեփանակերտ','Степанакерт','Stepanakert'),
(7,'Շուշի','Шуши','Shushi','Շուշի','Шуши','Shushi');
INSERT INTO town VALUES
(1,'','','','','',''),
(2,'Երևան','Ереван','Yerevan','Երևան','Ереван','Yerevan'),
(3,'Աբովյան','Абовян','Abovyan','Աբովյան','Абовян','Abovyan'),
(4,'Գյումրի','Гюмри','Gyumri','Գյումրի','Гюмри','Gyumri'),
(5,'Սևան','Севан','Sevan','Սևան','Севан','Sevan'),
(6,'Ստեփանակերտ','Степанакерт','Stepanakert','Ստեփանակերտ','Степанакерт','Stepanakert'),
(7,'Շուշի','Шуши','Shushi','Շուշի','Шуши','Shushi'),
(8,'Մոսկվա','Москва','Moscow','Մոսկվա','Москва','Moscow');
INSERT INTO community VALUES
(1,'','','','','',''),
(2,'Կենտրոն','Кентрон','Kentron','Կենտրոն','Кентрон','Kentron'),
(3,'Արաբկիր','Арабкир','Arabkir','Արաբկիր','Арабкир','Arabkir'),
(4,'Էրեբունի','Эребуни','Erebuni','Էրեբունի','Эребуни','Erebuni');
INSERT INTO district VALUES
(1,'','','','','',''),
(2,'Կոնդ','Конд','Kond','Կոնդ','Конд','Kond'),
(3,'Կասկադ','Каскад','Cascade','Կասկադ','Каскад','Cascade');
INSERT INTO street VALUES
(1,'','','','','',''),
(2,'Աբովյան փողոց','улица Абовяна','Abovyan street','Աբովյան փողոց','улица Абовяна','Abovyan street'),
(3,'Մաշտոցի պողոտա','проспект Маштоца','Mashtots avenue','Մաշտոցի պողոտա','проспект Маштоца','Mashtots avenue'),
(4,'Տիգրան Մեծի պողոտա','проспект Тиграна Меца','Tigran Mets avenue','Տիգրան Մեծի պողոտա','проспект Тиграна Меца','Tigran Mets avenue'),
(5,'Կոմիտասի պողոտա','проспект Комитаса','Komitas avenue','Կոմիտասի պողոտա','проспект Комитаса','Komitas avenue'),
(6,'Վարդանանց փողոց','улица Вардананц','Vardanants street','Վարդանանց փողոց','улица Вардананц','Vardanants street'),
(7,'Ազատամարտիկների փողոց','улица Азатамартикнеров','Azatamartikneri street','Ազատամարտիկների փողոց','улица Азатамартикнеров','Azatamartikneri street'),
(8,'Ղազանչեցոց փողոց','улица Казанчецоц','Ghazanchetsots street','Ղազանչեցոց փողոց','улица Казанчецоц','Ghazanchetsots street'),
(9,'Նաիրյան փողոց','улица Наиряна','Nairyan street','Նաիրյան փողոց','улица Наиряна','Nairyan street'),
(10,'Չարենցի փողոց','улица Чаренца','Charents street','Չարենցի փողոց','улица Чаренца','Charents street'),
(11,'Տվերսկայա փողոց','Тверская улица','Tverskaya street','Տվերսկայա փողոց','Тверская улица','Tverskaya street');

-- street_old: id = street.id of the renamed street, text = its old name
INSERT INTO street_old VALUES
(1,'','','','','',''),
(3,'Լենինի պողոտա','проспект Ленина','Lenin avenue','Լենինի պողոտա','проспект Ленина','Lenin avenue'),
(6,'Սովետական փողոց','Советская улица','Sovetakan street','Սովետական փողոց','Советская улица','Sovetakan street');
INSERT INTO house VALUES
(1,'','','','','',''),
(2,'1','1','1','0001','0001','0001'),
(3,'5','5','5','0005','0005','0005'),
(4,'10','10','10','0010','0010','0010'),
(5,'12ա','12а','12a','0012ա','0012ա','0012ա'),
(6,'25','25','25','0025','0025','0025'),
(7,'33','33','33','0033','0033','0033'),
(8,'47','47','47','0047','0047','0047'),
(9,'100','100','100','0100','0100','0100');

-- firms: id = RegNo; ratingA/R/E and sortA/R/E give different orders
INSERT INTO firm_main VALUES
(1001,'Արարատ Հացատուն','Пекарня Арарат','Ararat Bakery',9,9,240,1,'Արարատ Հացատուն','Пекарня Арарат','Ararat Bakery',5,2,2,1,4,2,'<b>Թարմ հաց ամեն օր</b>','<b>Свежий хлеб каждый день</b>','<b>Fresh bread every day</b>',1995,X'89504E470D0A1A0A0000000D494844520000000400000004080200000026930929000000144944415408D7633C71E204030C30312001DC1C00763402608EB8FB540000000049454E44AE426082','ararat-bakery','2026-05-12 00:00:00',-1,0,0),
(1002,'Սևան Ձուկ','Севан Рыба','Sevan Fish',14,16,230,0,'Սևան Ձուկ','Севан Рыба','Sevan Fish',12,2,3,1,3,2,'','','',2001,X'89504E470D0A1A0A0000000D494844520000000400000004080200000026930929000000144944415408D7633C71E204030C30312001DC1C00763402608EB8FB540000000049454E44AE426082','','2025-11-03 00:00:00',-1,0,1),
(1003,'Գյումրի Կերամիկա','Гюмри Керамика','Gyumri Ceramics',19,23,220,0,'Գյումրի Կերամիկա','Гюмри Керамика','Gyumri Ceramics',20,2,2,1,3,2,'','','',1950,X'89504E470D0A1A0A0000000D494844520000000400000004080200000026930929000000144944415408D7633C71E204030C30312001DC1C00763402608EB8FB540000000049454E44AE426082','','2026-05-12 00:00:00',1,0,0),
(1004,'Արցախ Գինի','Арцах Вино','Artsakh Wine',24,6,210,1,'Արցախ Գինի','Арцах Вино','Artsakh Wine',28,2,3,1,4,2,'Գինու համտես՝ ըստ պայմանավորվածության','Дегустация вин по договорённости','Wine tasting by appointment',1998,NULL,'','2026-05-12 00:00:00',-1,0,0),
(1005,'Կոտայք Գարեջուր','Котайк Пивоварня','Kotayk Brewery',5,13,200,0,'Կոտայք Գարեջուր','Котайк Пивоварня','Kotayk Brewery',30,2,2,1,4,2,'','','',2005,X'89504E470D0A1A0A0000000D494844520000000400000004080200000026930929000000144944415408D7633C71E204030C30312001DC1C00763402608EB8FB540000000049454E44AE426082','','2026-05-12 00:00:00',-1,0,0),
(1006,'Շուշի Գորգեր','Шуши Ковры','Shushi Carpets',10,20,190,0,'Շուշի Գորգեր','Шуши Ковры','Shushi Carpets',35,2,2,1,2,2,'','','',1880,NULL,'shushi-carpets','2026-05-12 00:00:00',-1,0,0),
(1007,'Դիլիջան Հանքային Ջուր','Дилижан Минеральная Вода','Dilijan Mineral Water',15,3,180,0,'Դիլիջան Հանքային Ջուր','Дилижан Минеральная Вода','Dilijan Mineral Water',40,2,2,1,3,2,'','','',1948,NULL,'','2026-05-12 00:00:00',-1,0,0),
(1008,'Գառնի Քար','Гарни Камень','Garni Stone',20,10,170,0,'Գառնի Քար','Гарни Камень','Garni Stone',45,2,2,2,3,2,'','','',0,NULL,'','2026-05-12 00:00:00',-1,0,0),
(1009,'Լոռի Կաթնամթերք','Лори Молочные Продукты','Lori Dairy',1,17,160,0,'Լոռի Կաթնամթերք','Лори Молочные Продукты','Lori Dairy',49,2,2,1,3,2,'','','',2010,NULL,'','2026-05-12 00:00:00',-1,0,0),
(1010,'Մասիս Տուր','Масис Тур','Masis Tours',6,24,150,0,'Մասիս Տուր','Масис Тур','Masis Tours',31,2,2,1,2,4,'','','',2015,NULL,'masis-tours','2026-05-12 00:00:00',-1,0,0),
(1011,'Նաիրի Դեղատուն','Наири Аптека','Nairi Pharmacy',11,7,140,0,'Նաիրի Դեղատուն','Наири Аптека','Nairi Pharmacy',33,2,2,1,3,3,'','','',1999,NULL,'','2026-05-12 00:00:00',-1,1,0),
(1012,'Վանաձոր Տեքստիլ','Ванадзор Текстиль','Vanadzor Textile',16,14,130,0,'Վանաձոր Տեքստիլ','Ванадзор Текстиль','Vanadzor Textile',38,2,2,1,3,2,'','','',1962,NULL,'','2026-05-12 00:00:00',-1,0,0),
(1013,'Զանգեզուր Պղինձ','Зангезур Медь','Zangezur Copper',21,21,120,0,'Զանգեզուր Պղինձ','Зангезур Медь','Zangezur Copper',50,4,3,2,5,2,'','','',0,NULL,'','2026-05-12 00:00:00',2,0,0),
(1014,'Տաթև Ճամփորդություն','Татев Путешествия','Tatev Travel',2,4,110,0,'Տաթև Ճամփորդություն','Татев Путешествия','Tatev Travel',55,2,2,1,2,4,'','','',2008,NULL,'','2026-05-12 00:00:00',-1,0,0),
(1015,'Արագած Տպագրություն','Арагац Типография','Aragats Printing',7,11,100,0,'Արագած Տպագրություն','Арагац Типография','Aragats Printing',60,2,2,1,3,2,'','','',1975,NULL,'','2026-05-12 00:00:00',-1,0,0),
(1016,'Հրազդան Էներգիա','Раздан Энергия','Hrazdan Energy',12,18,90,0,'Հրազդան Էներգիա','Раздан Энергия','Hrazdan Energy',65,3,4,1,4,0,'','','',0,NULL,'','2026-05-12 00:00:00',-1,0,0),
(1017,'Ջերմուկ Սպա','Джермук Спа','Jermuk Spa',17,1,80,0,'Ջերմուկ Սպա','Джермук Спа','Jermuk Spa',70,2,2,1,2,0,'','','',2012,NULL,'','2026-05-12 00:00:00',-1,0,0),
(1018,'Գորիս Կահույք','Горис Мебель','Goris Furniture',22,8,70,0,'Գորիս Կահույք','Горис Мебель','Goris Furniture',75,2,2,1,3,0,'','','',1990,NULL,'','2026-05-12 00:00:00',-1,0,0),
(1019,'Աշտարակ Ծիրան','Аштарак Абрикосы','Ashtarak Apricots',3,15,60,0,'Աշտարակ Ծիրան','Аштарак Абрикосы','Ashtarak Apricots',80,2,2,1,3,0,'','','',2003,NULL,'','1900-01-01 00:00:00',-1,0,1),
(1020,'Էջմիածին Գրքեր','Эчмиадзин Книги','Echmiadzin Books',8,22,50,0,'Էջմիածին Գրքեր','Эчмиадзин Книги','Echmiadzin Books',85,2,2,1,2,0,'','','',1924,NULL,'','2001-01-01 00:00:00',-1,0,0),
(1021,'Նորավանք Ծրագրեր','Нораванк Софт','Noravank Software',13,5,40,0,'Նորավանք Ծրագրեր','Нораванк Софт','Noravank Software',90,2,2,1,2,4,'','','',2024,NULL,'noravank','2001-01-01 00:00:00',-1,0,0),
(1022,'Արփա Ավտո','Арпа Авто','Arpa Auto',18,12,30,0,'Արփա Ավտո','Арпа Авто','Arpa Auto',95,2,2,1,3,0,'','','',2017,NULL,'','2001-01-01 00:00:00',-1,1,1),
(1023,'Խաչքար Դիզայն','Хачкар Дизайн','Khachkar Design',23,19,20,0,'Խաչքար Դիզայն','Хачкар Дизайн','Khachkar Design',99,1,5,1,2,0,'','','',2019,NULL,'','2001-01-01 00:00:00',-1,0,0),
(1024,'Վոլգա Թրեյդինգ','Волга Трейдинг','Volga Trading',4,2,10,0,'Վոլգա Թրեյդինգ','Волга Трейдинг','Volga Trading',50,1,1,1,1,3,'','','',0,NULL,'','2001-01-01 00:00:00',-1,0,0);

-- addresses: orderingA is the address key within a firm
INSERT INTO address VALUES
(1001,1,2,2,1,2,2,2,2,39,1,'0010',1,1,1),
(1001,1,6,3,2,5,3,2,2,39,1,'0037',2,2,2),
(1002,1,3,2,1,9,1,5,5,39,1,'1501',1,1,1),
(1002,3,7,3,1,3,2,2,2,39,1,'0010',2,2,2),
(1003,1,4,2,1,6,1,4,4,39,1,'3101',1,1,1),
(1004,1,5,2,1,7,1,6,6,40,1,'',1,1,1),
(1004,2,7,3,1,3,2,2,2,39,1,'0010',2,2,2),
(1005,1,8,1,1,10,1,3,3,39,1,'2201',1,1,1),
(1006,1,3,1,1,8,1,7,7,40,1,'',1,1,1),
(1007,1,4,1,1,2,2,2,2,39,1,'0010',1,1,1),
(1008,1,3,1,1,5,3,2,2,39,1,'0037',1,1,1),
(1009,1,4,1,1,5,3,2,2,39,1,'0037',1,1,1),
(1010,1,2,1,1,3,2,2,2,39,1,'0010',1,1,1),
(1011,1,3,1,1,3,2,2,2,39,1,'0010',1,1,1),
(1012,1,7,1,1,5,3,2,2,39,1,'0037',1,1,1),
(1013,1,6,2,1,2,2,2,2,39,1,'0010',1,1,1),
(1014,1,4,1,1,3,2,2,2,39,1,'0010',1,1,1),
(1015,1,2,1,1,5,3,2,2,39,1,'0037',1,1,1),
(1016,1,9,1,1,4,4,2,2,39,1,'0025',1,1,1),
(1017,1,3,1,1,2,2,2,2,39,1,'0010',1,1,1),
(1018,1,5,1,1,5,3,2,2,39,1,'0037',1,1,1),
(1019,1,6,1,1,3,2,2,2,39,1,'0010',1,1,1),
(1020,1,7,1,1,2,2,2,2,39,1,'0010',1,1,1),
(1021,1,5,1,1,3,2,2,2,39,3,'0010',1,1,1),
(1022,1,6,1,1,5,3,2,2,39,1,'0037',1,1,1),
(1023,1,1,1,1,1,2,2,2,39,2,'0010',1,1,1),
(1024,1,1,1,1,11,1,8,1,41,1,'125009',1,1,1);

-- executives
INSERT INTO company_exec VALUES
(1,1001,'Արամ','Арам','Aram','Պետրոսյան','Петросян','Petrosyan','Կարապետի','Карапетович','Karapet','Տնօրեն','Директор','Director',1),
(2,1001,'Գայանե','Гаянэ','Gayane','Հովհաննիսյան','Оганесян','Hovhannisyan','Սերգեյի','Сергеевна','Sergey','Գլխավոր հաշվապահ','Главный бухгалтер','Chief accountant',2),
(3,1002,'Անահիտ','Анаит','Anahit','Գրիգորյան','Григорян','Grigoryan','Լևոնի','Левоновна','Levon','Տնօրեն','Директор','Director',1),
(4,1003,'Վարդան','Вардан','Vardan','Հակոբյան','Акопян','Hakobyan','Սամվելի','Самвелович','Samvel','Տնօրեն','Директор','Director',1),
(5,1004,'Աշոտ','Ашот','Ashot','Սարգսյան','Саргсян','Sargsyan','Ռաֆիկի','Рафикович','Rafik','Տնօրեն','Директор','Director',1),
(6,1004,'Լիլիթ','Лилит','Lilit','Պետրոսյան','Петросян','Petrosyan','Արմենի','Арменовна','Armen','Առևտրային տնօրեն','Коммерческий директор','Commercial director',2),
(7,1013,'Գևորգ','Геворг','Gevorg','Մկրտչյան','Мкртчян','Mkrtchyan','Հրանտի','Грантович','Hrant','Գլխավոր տնօրեն','Генеральный директор','General director',1),
(8,1021,'Նարեկ','Нарек','Narek','Ավետիսյան','Аветисян','Avetisyan','Տիգրանի','Тигранович','Tigran','Գործադիր տնօրեն','Исполнительный директор','CEO',1);

-- phones and faxes (workhour pair NULL = no hours)
INSERT INTO personal_phone VALUES
(1,1001,1,2,'1899-12-30 09:00:00','1899-12-30 18:00:00',1),
(2,1002,1,2,'1899-12-30 08:00:00','1899-12-30 17:00:00',1),
(3,1003,1,2,'1899-12-30 10:00:00','1899-12-30 19:00:00',1),
(4,1004,1,2,'1899-12-30 09:00:00','1899-12-30 18:00:00',1),
(5,1005,1,2,NULL,NULL,1),
(6,1006,1,2,NULL,NULL,1),
(7,1007,1,2,NULL,NULL,1),
(8,1008,1,2,NULL,NULL,1),
(9,1009,1,2,NULL,NULL,1),
(10,1010,1,2,NULL,NULL,1),
(11,1011,1,2,NULL,NULL,1),
(12,1012,1,2,NULL,NULL,1),
(13,1013,1,2,NULL,NULL,1),
(14,1014,1,2,NULL,NULL,1),
(15,1015,1,2,NULL,NULL,1),
(16,1016,1,2,'1899-12-30 00:00:00','1899-12-30 00:00:00',1),
(17,1017,1,2,NULL,NULL,1),
(18,1018,1,2,NULL,NULL,1),
(19,1019,1,2,NULL,NULL,1),
(20,1020,1,2,NULL,NULL,1),
(21,1021,1,2,NULL,NULL,1),
(22,1022,1,2,NULL,NULL,1),
(23,1023,1,2,NULL,NULL,1),
(24,1024,1,2,NULL,NULL,1),
(25,1001,1,3,NULL,NULL,2),
(26,1002,2,3,NULL,NULL,2),
(27,1004,2,2,NULL,NULL,2);
INSERT INTO telephone VALUES
(1,'374','10','201301',2,1),
(2,'374','261','202302',2,1),
(3,'374','312','203303',2,1),
(4,'374','47','204304',2,1),
(5,'374','222','205305',2,1),
(6,'374','47','206306',2,1),
(7,'374','10','207307',2,1),
(8,'374','10','208308',2,1),
(9,'374','10','209309',2,1),
(10,'374','10','210310',2,1),
(11,'374','10','211311',2,1),
(12,'374','10','212312',2,1),
(13,'374','10','213313',2,1),
(14,'374','10','214314',2,1),
(15,'374','10','215315',2,1),
(16,'374','10','216316',2,1),
(17,'374','10','217317',2,1),
(18,'374','10','218318',2,1),
(19,'374','10','219319',2,1),
(20,'374','10','220320',2,1),
(21,'374','10','221321',2,1),
(22,'374','10','222322',2,1),
(23,'374','10','223323',2,1),
(24,'7','495','224324',2,1),
(1,'374','10','201302',2,2),
(25,'374','91','777001',3,1),
(26,'374','10','012345',2,1),
(26,'374','93','777002',3,2),
(27,'374','97','777004',3,1),
(3,'374','94','777003',3,2);
INSERT INTO personal_fax VALUES
(1,1001,1,4,'1899-12-30 09:00:00','1899-12-30 18:00:00',1),
(2,1002,1,2,NULL,NULL,1),
(3,1004,1,2,'1899-12-30 09:00:00','1899-12-30 17:00:00',1);
INSERT INTO fax VALUES
(1,'374','10','201399',4,1),
(2,'374','261','202399',5,1),
(3,'374','47','204399',4,1);

-- e-mails and web sites
INSERT INTO personal_mail VALUES
(1,1001,1,2,1),
(2,1002,1,1,1),
(3,1003,1,1,1),
(4,1004,1,1,1),
(5,1004,2,3,1);
INSERT INTO e_mail VALUES
(1,'info@araratbakery.am',1),
(1,'sales@araratbakery.am',2),
(2,'info@sevanfish.am',1),
(3,'office@gyumriceramics.am',1),
(4,'wine@artsakhwine.com',1),
(5,'yerevan@artsakhwine.com',1);
INSERT INTO personal_url VALUES
(1,1001,1,1,1),
(2,1002,1,1,1),
(3,1003,1,1,1),
(4,1004,1,1,1),
(5,1021,1,1,1);
INSERT INTO url VALUES
(1,'http://www.araratbakery.am',1),
(2,'http://www.sevanfish.am',1),
(3,'http://www.gyumriceramics.am',1),
(4,'http://www.artsakhwine.com',1),
(5,'http://www.noravank-soft.am',1);

-- other_comm: type 6 social networks, 7 online ordering, 8 mobile apps
INSERT INTO other_comm VALUES
(1001,'Facebook','Facebook','Facebook','https://www.facebook.com/araratbakery',6,1),
(1001,'Առցանց պատվեր','Онлайн-заказ','Online order','https://order.araratbakery.am',7,2),
(1001,'Android հավելված','Приложение Android','Android app','https://play.google.com/store/apps/details?id=am.araratbakery',8,3),
(1002,'Instagram','Instagram','Instagram','https://www.instagram.com/sevanfish',6,1),
(1003,'Instagram','Instagram','Instagram','https://www.instagram.com/gyumriceramics',6,1),
(1004,'Facebook','Facebook','Facebook','https://www.facebook.com/artsakhwine',6,1),
(1004,'Առցանց խանութ','Интернет-магазин','Online shop','https://shop.artsakhwine.com',7,2),
(1021,'iOS հավելված','Приложение iOS','iOS app','https://apps.apple.com/app/noravank',8,1);

-- working days: 0 none, 1 off, 2 semi, 3 working; 00:00-00:00 = around the clock / no break
INSERT INTO working_days VALUES
(1001,3,3,3,3,3,3,2,'1899-12-30 07:00:00','1899-12-30 20:00:00','1899-12-30 13:00:00','1899-12-30 14:00:00'),
(1002,3,3,3,3,3,1,1,'1899-12-30 09:00:00','1899-12-30 18:00:00','1899-12-30 00:00:00','1899-12-30 00:00:00'),
(1003,3,3,3,3,3,2,1,'1899-12-30 09:00:00','1899-12-30 18:00:00','1899-12-30 00:00:00','1899-12-30 00:00:00'),
(1004,3,3,3,3,3,1,1,'1899-12-30 09:00:00','1899-12-30 18:00:00','1899-12-30 00:00:00','1899-12-30 00:00:00'),
(1005,3,3,3,3,3,1,1,'1899-12-30 09:00:00','1899-12-30 18:00:00','1899-12-30 00:00:00','1899-12-30 00:00:00'),
(1007,3,3,3,3,3,1,1,'1899-12-30 09:00:00','1899-12-30 18:00:00','1899-12-30 00:00:00','1899-12-30 00:00:00'),
(1008,3,3,3,3,3,1,1,'1899-12-30 09:00:00','1899-12-30 18:00:00','1899-12-30 00:00:00','1899-12-30 00:00:00'),
(1009,3,3,3,3,3,1,1,'1899-12-30 09:00:00','1899-12-30 18:00:00','1899-12-30 00:00:00','1899-12-30 00:00:00'),
(1010,3,3,3,3,3,3,3,'1899-12-30 10:00:00','1899-12-30 23:00:00','1899-12-30 00:00:00','1899-12-30 00:00:00'),
(1011,3,3,3,3,3,1,1,'1899-12-30 09:00:00','1899-12-30 18:00:00','1899-12-30 00:00:00','1899-12-30 00:00:00'),
(1016,3,3,3,3,3,3,3,'1899-12-30 00:00:00','1899-12-30 00:00:00','1899-12-30 00:00:00','1899-12-30 00:00:00'),
(1017,1,3,3,3,3,3,3,'1899-12-30 20:00:00','1899-12-30 02:00:00','1899-12-30 00:00:00','1899-12-30 00:00:00');

-- trade marks: id 1 (lowest) is the placeholder
INSERT INTO trade_marks VALUES
(1,'','','','',1),
(2,'Արարատ','Арарат','Ararat','Արարատ',39),
(3,'Կիլիկիա','Киликия','Kilikia','Կիլիկիա',39),
(4,'Բալթիկա','Балтика','Baltika','Балтика',41),
(5,'Բոշ','Бош','Bosch','Bosch',42),
(6,'Կատառո','Катаро','Kataro','Կատառո',40);
INSERT INTO firm_mark VALUES
(1,1001,2,2,1),
(2,1004,6,2,1),
(3,1004,2,4,2),
(4,1005,3,2,1),
(5,1005,4,3,2),
(6,1022,5,3,1);
INSERT INTO currency VALUES
(1,'Հայկական դրամ','Армянский драм','Armenian dram','դր.','др.','AMD'),
(2,'ԱՄՆ դոլար','Доллар США','US dollar','USD','USD','USD'),
(3,'Եվրո','Евро','Euro','EUR','EUR','EUR');
INSERT INTO yearly_turnover VALUES
(1001,2025,1500000.5,1),
(1002,2024,250000,2),
(1004,2025,120000,3),
(1013,2025,98000000,1);

-- BD classifier (3 levels); " ~> " marks a node with see-too links
INSERT INTO offer_bd_sub1 VALUES
(1,'Սննդի արդյունաբերություն','Пищевая промышленность','Food industry','01','01','01'),
(2,'Ծառայություններ','Услуги','Services','02','02','02'),
(3,'Արդյունաբերություն','Промышленность','Manufacturing','03','03','03');
INSERT INTO offer_bd_sub2 VALUES
(11,'Սննդամթերքի արտադրություն','Производство продуктов питания','Food production','01','01','01',1),
(12,'Ըմպելիքներ','Напитки','Beverages','02','02','02',1),
(13,'Ձկան վերամշակում','Переработка рыбы','Fish processing','03','03','03',1),
(21,'Զբոսաշրջություն ~> Տրանսպորտ, Տեղեկատվական տեխնոլոգիաներ','Туризм ~> Транспорт, Информационные технологии','Tourism ~> Transport, Information technology','01','01','01',2),
(22,'Տրանսպորտ','Транспорт','Transport','02','02','02',2),
(23,'Տեղեկատվական տեխնոլոգիաներ','Информационные технологии','Information technology','03','03','03',2),
(31,'Տեքստիլ և գորգեր','Текстиль и ковры','Textile and carpets','01','01','01',3),
(32,'Շինանյութեր','Стройматериалы','Building materials','02','02','02',3);
INSERT INTO offer_bd_sub3 VALUES
(111,'Հացի փռեր','Хлебопекарни','Bread bakeries','001','001','001',11),
(112,'Հրուշակեղեն','Кондитерские изделия','Confectionery','002','002','002',11),
(113,'Կաթնամթերք','Молочные продукты','Dairy products','003','003','003',11),
(121,'Գինու գործարաններ ~> Գարեջրի գործարաններ','Винзаводы ~> Пивзаводы','Wineries ~> Breweries','001','001','001',12),
(122,'Գարեջրի գործարաններ','Пивзаводы','Breweries','002','002','002',12),
(123,'Հանքային ջուր','Минеральная вода','Mineral water','003','003','003',12),
(131,'Ձկնաբուծական տնտեսություններ','Рыбные хозяйства','Fish farms','001','001','001',13),
(211,'Տուրօպերատորներ','Туроператоры','Tour operators','001','001','001',21),
(212,'Հյուրանոցներ','Гостиницы','Hotels','002','002','002',21),
(221,'Ավտոսպասարկում','Автосервис','Car service','001','001','001',22),
(231,'Ծրագրային ապահովման մշակում','Разработка программного обеспечения','Software development','001','001','001',23),
(311,'Գորգագործություն','Ковроткачество','Carpet weaving','001','001','001',31),
(312,'Տեքստիլ ֆաբրիկաներ','Текстильные фабрики','Textile mills','002','002','002',31),
(321,'Քարի մշակում ~> Կերամիկա','Обработка камня ~> Керамика','Stone processing ~> Ceramics','001','001','001',32),
(322,'Կերամիկա','Керамика','Ceramics','002','002','002',32);
INSERT INTO offers_bd VALUES
(1001,111,1),
(1001,112,2),
(1002,131,1),
(1003,322,1),
(1003,321,2),
(1004,121,1),
(1005,122,1),
(1005,123,2),
(1006,311,1),
(1007,123,1),
(1008,321,1),
(1009,113,1),
(1010,211,1),
(1012,312,1),
(1014,211,1),
(1014,212,2),
(1021,231,1),
(1022,221,1),
(1023,321,1);
INSERT INTO bd_see_too2 VALUES
(21,22),
(21,23);
INSERT INTO bd_see_too3 VALUES
(121,122),
(321,322);

-- YP classifier (3 levels); sub1 id 5 sorts its sub3 by text only
INSERT INTO offer_YP_sub1 VALUES
(4,'Սնունդ և խմիչքներ','Продукты и напитки','Food and drinks','01','01','01'),
(6,'Զբոսաշրջություն','Туризм','Tourism','02','02','02'),
(5,'Տնային ապրանքներ','Товары для дома','Goods for home','03','03','03');
INSERT INTO offer_YP_sub2 VALUES
(41,'Հացաբուլկեղեն','Хлебобулочные изделия','Bakery products','01','01','01',4),
(42,'Ալկոհոլային խմիչքներ ~> Զովացուցիչ ըմպելիքներ','Алкогольные напитки ~> Безалкогольные напитки','Alcoholic drinks ~> Soft drinks','02','02','02',4),
(43,'Զովացուցիչ ըմպելիքներ','Безалкогольные напитки','Soft drinks','03','03','03',4),
(44,'Ձուկ','Рыба','Fish','04','04','04',4),
(61,'Տուրեր','Туры','Tours','01','01','01',6),
(51,'Գորգեր','Ковры','Carpets','01','01','01',5),
(52,'Կահույք','Мебель','Furniture','02','02','02',5),
(53,'Սպասք','Посуда','Tableware','03','03','03',5);
INSERT INTO offer_YP_sub3 VALUES
(401,'Լավաշ','Лаваш','Lavash','001','001','001',41),
(402,'Տորթեր','Торты','Cakes','002','002','002',41),
(403,'Կարմիր գինի ~> Կոնյակ','Красное вино ~> Коньяк','Red wine ~> Brandy','001','001','001',42),
(404,'Կոնյակ','Коньяк','Brandy','002','002','002',42),
(405,'Գարեջուր','Пиво','Beer','003','003','003',42),
(406,'Հանքային ջուր','Минеральная вода','Mineral water','001','001','001',43),
(407,'Իշխան','Форель','Trout','001','001','001',44),
(601,'Էքսկուրսիաներ','Экскурсии','Excursions','001','001','001',61),
(602,'Հյուրանոցների ամրագրում','Бронирование гостиниц','Hotel booking','002','002','002',61),
(501,'Ձեռագործ գորգեր','Ковры ручной работы','Handmade carpets','001','001','001',51),
(502,'Գրասենյակային կահույք','Офисная мебель','Office furniture','001','001','001',52),
(503,'Խոհանոցային կահույք ~> Գրասենյակային կահույք','Кухонная мебель ~> Офисная мебель','Kitchen furniture ~> Office furniture','002','002','002',52),
(504,'Կերամիկական սպասք','Керамическая посуда','Ceramic tableware','001','001','001',53);
INSERT INTO offers_YP VALUES
(1001,401,1),
(1001,402,2),
(1002,407,1),
(1003,504,1),
(1004,403,1),
(1004,404,2),
(1005,405,1),
(1005,406,2),
(1006,501,1),
(1007,406,1),
(1010,601,1),
(1010,602,2),
(1014,601,1),
(1018,502,1),
(1018,503,2);
INSERT INTO YP_see_too2 VALUES
(42,43);
INSERT INTO YP_see_too3 VALUES
(403,404),
(503,502);

COMMIT;
