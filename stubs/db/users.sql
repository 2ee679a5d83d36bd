-- Stand-in for the host program's database account: the user the program logs in with
-- (rehajava.ini [DatenBank] DBBenutzer1 / DBPasswort1). Loaded by stubs/env.sh as root.
-- mysql_native_password is what MySqlConnector speaks without extra packages.
CREATE USER IF NOT EXISTS 'wochenplan'@'localhost' IDENTIFIED VIA mysql_native_password USING PASSWORD('wochenplan_pw');
CREATE USER IF NOT EXISTS 'wochenplan'@'127.0.0.1' IDENTIFIED VIA mysql_native_password USING PASSWORD('wochenplan_pw');
GRANT ALL PRIVILEGES ON `wochenplan`.* TO 'wochenplan'@'localhost';
GRANT ALL PRIVILEGES ON `wochenplan`.* TO 'wochenplan'@'127.0.0.1';
FLUSH PRIVILEGES;
