-- A small sample: the uploader of the sample login (ralsanex, uploader 1), another uploader,
-- a few kritis and a few concerts.
DELETE FROM `folders`;
DELETE FROM `albums`;
DELETE FROM `tracks`;
DELETE FROM `kritis`;

INSERT INTO `folders` VALUES ('ralsanex', 1, 'Sample Uploader'), ('guest', 2, 'Guest Uploader');

INSERT INTO `kritis` VALUES
  (1, 'Tyagaraja', 'endaro mahAnubhAvulu', 'shrI'),
  (2, 'Tyagaraja', 'nagumOmu', 'AbhEri'),
  (3, 'Tyagaraja', 'rAma nI samAnamevaru', 'kharaharapriya'),
  (4, 'Muthuswami Dikshitar', 'vAtApi gaNapatim', 'hamsadhwani'),
  (5, 'Shyama Sastri', 'sarOjadaLa nEtri', 'shankarAbharaNam');

INSERT INTO `albums` (`UPLOADER`, `CONCERT_ID`, `CONCERT_TYPE`, `CONCERT_CATEGORY`, `VENUE`, `DESCRIPTION`, `CONCERT_DATE`, `MAIN_ARTIST1`, `MAIN_ARTIST2`, `VIOLIN`, `MRUDANGAM`, `GHATAM`, `KANJIRA`, `MORSING`, `OTHER`, `ALBUM_URL`, `MEDIA`, `DT_ADDED`, `USER`) VALUES
  (1, 'C0001', 'Carnatic', 'Vocal', 'Music Academy', 'December season', '12/20/2009', 'Sanjay Subrahmanyan', '', 'S Varadarajan', 'Neyveli Venkatesh', '', '', '', '', 'http://www.musiclibrary.example/ralsanex/academy2009', 'A', '2010-1-5', 'Sample Uploader'),
  (1, 'C0002', 'Carnatic', 'Instrumental', 'Narada Gana Sabha', '', '01/10/2010', 'Lalgudi Jayaraman', '', '', 'Umayalpuram Sivaraman', 'Vikku Vinayakram', '', '', '', 'http://www.musiclibrary.example/ralsanex/ngs2010', 'A', '2010-2-1', 'Sample Uploader'),
  (1, 'D0001', 'Devotional', 'Vocal', 'Home', 'Bhajans', '', 'M S Subbulakshmi', '', '', '', '', '', '', '', 'http://www.musiclibrary.example/ralsanex/bhajans', 'A', '2010-3-1', 'Sample Uploader'),
  (2, 'C0001', 'Carnatic', 'Vocal', 'Chennai', '', '', 'T M Krishna', '', '', '', '', '', '', '', 'http://www.musiclibrary.example/guest/chennai', 'A', '2010-4-1', 'Guest Uploader');
