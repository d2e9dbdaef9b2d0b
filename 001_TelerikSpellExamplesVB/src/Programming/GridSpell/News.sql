CREATE TABLE News (NewsID INTEGER PRIMARY KEY, NewsDate DATETIME, NewsText TEXT);
INSERT INTO News (NewsDate, NewsText) VALUES ('2006-03-01 10:00:00', 'The new spell checker ships with a phonetic sugestion engine.');
INSERT INTO News (NewsDate, NewsText) VALUES ('2006-03-15 12:30:00', 'Custom dictionaries can now be kept in a databse.');
INSERT INTO News (NewsDate, NewsText) VALUES ('2006-04-02 09:15:00', 'Skins change the look of the spell dialog.');
