-- Seed for the backend stand-in: users' devices, today's logs (relative to now), daily kWh.
CREATE TABLE user_device(id INTEGER PRIMARY KEY, user_id INTEGER, device_name TEXT, device_id TEXT, filename TEXT, registered TEXT);
INSERT INTO user_device VALUES
(1,1,'Main panel','PM-001','PM3P.json','2025-06-01 08:00:00'),
(2,1,'Workshop','PM-002','PM3P.json','2025-06-02 08:00:00'),
(3,1,'Store room','HT-001','HT2.json','2025-06-03 08:00:00'),
(4,2,'Unknown meter','XX-001','XX9.json','2025-06-04 08:00:00');
CREATE TABLE log_pm3p_pm_001(time TEXT, Va REAL, Vb REAL, Vc REAL, Ia REAL, Ib REAL, Ic REAL, P REAL, E REAL);
CREATE TABLE log_pm3p_pm_002 AS SELECT * FROM log_pm3p_pm_001;
CREATE TABLE log_ht2_ht_001(time TEXT, T REAL, H REAL);
CREATE TABLE m AS WITH RECURSIVE t(n) AS (SELECT 0 UNION ALL SELECT n+1 FROM t WHERE n<143)
SELECT n, datetime('now','localtime','start of day',(n*10)||' minutes') AS time FROM t
WHERE time <= datetime('now','localtime');
INSERT INTO log_pm3p_pm_001 SELECT time, 220+n%7*.3, 221+n%5*.4, 219+n%6*.5, 10+n%9*.25, 11+n%4*.5, 9+n%8*.3, 7+n%9*.2, 1000+n*1.2 FROM m;
INSERT INTO log_pm3p_pm_002 SELECT time, Va+1, Vb-1, Vc, Ia/2, Ib/2, Ic/2, P/2, E/2 FROM log_pm3p_pm_001;
INSERT INTO log_ht2_ht_001 SELECT time, 25+n%12*.4, 60+n%10*1.5 FROM m;
DROP TABLE m;
CREATE TABLE log_pm3p_pm_001_daily(day TEXT, kwh REAL, a REAL, b REAL, c REAL);
INSERT INTO log_pm3p_pm_001_daily(day,a,b,c) VALUES
('2025-12-28',40.1,38.2,41.0),('2025-12-29',42.3,39.9,40.4),('2025-12-30',39.5,41.2,38.7),('2025-12-31',30.2,29.8,31.1),
('2026-01-02',41.7,40.3,39.6),('2026-01-05',43.0,42.1,40.9),('2026-01-12',38.8,39.4,41.5),('2026-01-20',40.6,41.8,39.2),
('2026-01-30',42.2,40.0,41.1),('2026-01-31',37.9,38.5,39.0),('2026-02-01',35.4,36.1,34.8),('2026-02-03',41.3,40.7,42.0);
UPDATE log_pm3p_pm_001_daily SET kwh=round(a+b+c,1);
CREATE TABLE log_pm3p_pm_002_daily AS SELECT day, kwh/2 AS kwh, a/2 AS a, b/2 AS b, c/2 AS c FROM log_pm3p_pm_001_daily;
