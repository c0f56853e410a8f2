CREATE TABLE members (
  login VARCHAR(64) PRIMARY KEY,
  password CHAR(32) NOT NULL,
  firstname VARCHAR(64),
  lastname VARCHAR(64),
  PC1 VARCHAR(32),
  PC1name VARCHAR(64),
  PC2 VARCHAR(32),
  PC2name VARCHAR(64),
  expire CHAR(8)
);
CREATE TABLE info (
  forced_version VARCHAR(32),
  current_version VARCHAR(32)
);
INSERT INTO info VALUES ('1.0.0.0', '1.0.0.0');
