-- The Accounts database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS Accounts;
USE Accounts;
