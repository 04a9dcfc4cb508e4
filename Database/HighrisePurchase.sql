-- The HighrisePurchase database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS HighrisePurchase;
USE HighrisePurchase;
