CREATE TABLE t_ntp (ntp_id INTEGER PRIMARY KEY AUTOINCREMENT, ntp_hostame TEXT, ntp_IP TEXT);
CREATE TABLE t_remind (remind_id INTEGER PRIMARY KEY AUTOINCREMENT, remind_date TEXT, remind_desc TEXT, remind_Mode INTEGER);
INSERT INTO t_ntp (ntp_hostame, ntp_IP) VALUES ('美国标准技术院NIST', 'time.nist.gov');
