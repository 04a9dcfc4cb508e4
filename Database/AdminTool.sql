-- The AdminTool database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS AdminTool;
USE AdminTool;

CREATE TABLE Modules (
  Module_Id INT NOT NULL PRIMARY KEY,
  Module_Name VARCHAR(100) NOT NULL,
  Virtual_Directory VARCHAR(100) NOT NULL,
  Landing_Page VARCHAR(200) NOT NULL
);

DELIMITER //
-- The login page's module list (DataAccess.GetModules).
CREATE PROCEDURE SP_Web_GetModules()
BEGIN
  SELECT m.Module_Id, m.Module_Name, m.Virtual_Directory, m.Landing_Page FROM Modules m ORDER BY m.Module_Id;
END //
DELIMITER ;
