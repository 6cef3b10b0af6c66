-- Stands in for the maker's two MySQL servers: the schema of library_books (library-db.example:
-- the online catalogue and the update information) and update_db (db.example: AlretixUpdater's
-- log), and the two accounts their connection strings name, with only the rights the code uses.
-- Run by start.sh on every start: each statement can run again. No rows: tries and tests add
-- their own.
CREATE DATABASE IF NOT EXISTS library_books CHARACTER SET utf8mb4 COLLATE utf8mb4_unicode_ci;
CREATE TABLE IF NOT EXISTS library_books.books (
  id             INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  book_name      VARCHAR(255) NOT NULL,
  actor          VARCHAR(100) NULL,
  publisher      VARCHAR(100) NULL,
  category       VARCHAR(100) NULL,
  stype          VARCHAR(100) NULL,
  -- The year is text: the catalogue's year search filters it with LIKE in a DataView, which
  -- works on text columns only; the import reads it back as a number.
  date_published VARCHAR(10) NULL,
  isbn           VARCHAR(50) NULL,
  counter        INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;
CREATE TABLE IF NOT EXISTS library_books.tbl_software (
  id          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  version     VARCHAR(20) NOT NULL,
  Messages    TEXT NULL,
  maintenance TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

CREATE DATABASE IF NOT EXISTS update_db CHARACTER SET utf8mb4 COLLATE utf8mb4_unicode_ci;
CREATE TABLE IF NOT EXISTS update_db.tbl_update_log (
  id           INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  update_date  DATETIME NOT NULL,
  store_name   VARCHAR(100) NULL,
  windows_user VARCHAR(100) NULL,
  old_version  VARCHAR(20) NULL,
  new_version  VARCHAR(20) NULL,
  status       VARCHAR(20) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

-- BrabeLor (AppConfiguration.InternetConnectionString): reads the catalogue and the update
-- information, and counts imported titles.
CREATE USER IF NOT EXISTS 'YOUR_DB_USER'@'127.0.0.1' IDENTIFIED BY 'YOUR_DB_PASSWORD';
GRANT SELECT ON library_books.books TO 'YOUR_DB_USER'@'127.0.0.1';
GRANT UPDATE (counter) ON library_books.books TO 'YOUR_DB_USER'@'127.0.0.1';
GRANT SELECT ON library_books.tbl_software TO 'YOUR_DB_USER'@'127.0.0.1';
-- AlretixUpdater (FrmAlretixUpdater's connection string): writes one log row an install.
CREATE USER IF NOT EXISTS 'updater'@'127.0.0.1' IDENTIFIED BY 'YOUR_DB_PASSWORD';
GRANT INSERT ON update_db.tbl_update_log TO 'updater'@'127.0.0.1';
