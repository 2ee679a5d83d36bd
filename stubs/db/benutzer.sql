-- Stand-in for the host program's user and therapist lists, as the program's sucheTPuser and
-- GlobaleVariablenLesen (src/Module_Allgemein.vb) read them: users with their password (made with
-- the program's own tpVerschluesseln) and their rights (character i = '1' grants
-- Form5_Anmelden.Userlevel(i), i = 0..20), and the therapists' short names.
CREATE TABLE IF NOT EXISTS benutzer (
  name VARCHAR(50) NOT NULL PRIMARY KEY,
  passwort VARCHAR(100) NOT NULL DEFAULT '',
  rechte VARCHAR(30) NOT NULL DEFAULT '1'
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
-- anna (password "anna"): every right; bernd ("bernd"): logged in, edit and lock only.
INSERT IGNORE INTO benutzer VALUES
  ('anna', 'KIpkjtKQnmg=', '111111111111111111111'),
  ('bernd', 'Dr+ak2W8nrQ=', '101000000000000000000');

CREATE TABLE IF NOT EXISTS behandler (
  nummer TINYINT UNSIGNED NOT NULL PRIMARY KEY,
  matchcode VARCHAR(20) NOT NULL,
  aktiv CHAR(1) NOT NULL DEFAULT 'T'
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
INSERT IGNORE INTO behandler VALUES (1, 'Anna', 'T'), (2, 'Bernd', 'T'), (3, 'Clara', 'T');
