-- The H2kAdmin database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS H2kAdmin;
USE H2kAdmin;
