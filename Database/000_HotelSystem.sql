-- HotelSystem: the database and the login that SOLVIZA05.INI names (DEF_USERNAME/DEF_PASSWORD).
-- Run as root through the socket; re-runnable.
SET NAMES utf8mb4;

CREATE DATABASE IF NOT EXISTS HotelSystem CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;

CREATE USER IF NOT EXISTS 'hotel'@'localhost' IDENTIFIED BY 'hotel';
CREATE USER IF NOT EXISTS 'hotel'@'127.0.0.1' IDENTIFIED BY 'hotel';
ALTER USER 'hotel'@'localhost' IDENTIFIED BY 'hotel';
ALTER USER 'hotel'@'127.0.0.1' IDENTIFIED BY 'hotel';
GRANT ALL PRIVILEGES ON HotelSystem.* TO 'hotel'@'localhost';
GRANT ALL PRIVILEGES ON HotelSystem.* TO 'hotel'@'127.0.0.1';
FLUSH PRIVILEGES;
