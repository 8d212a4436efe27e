CREATE DATABASE IF NOT EXISTS backoffice CHARACTER SET utf8mb4;
USE backoffice;
CREATE TABLE IF NOT EXISTS NewsSection (
  SectionID INT PRIMARY KEY,
  SectionTitle VARCHAR(255) NOT NULL
) CHARACTER SET utf8mb4;
CREATE TABLE IF NOT EXISTS NewsCategory (
  CategoryID INT PRIMARY KEY,
  SectionID INT NOT NULL,
  CategoryTitle VARCHAR(255) NOT NULL,
  CategoryDescription TEXT
) CHARACTER SET utf8mb4;
INSERT IGNORE INTO NewsSection VALUES (1, 'ข่าวประชาสัมพันธ์');
CREATE USER IF NOT EXISTS 'backoffice'@'127.0.0.1' IDENTIFIED BY 'backoffice';
GRANT ALL ON backoffice.* TO 'backoffice'@'127.0.0.1';
