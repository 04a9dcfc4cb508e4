-- The TELDAREXAdmin database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS TELDAREXAdmin;
USE TELDAREXAdmin;
