-- The TELDAREXAdmin database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS TELDAREXAdmin;
USE TELDAREXAdmin;

-- Licence activations: per key, the activation details as login stores them (encrypted). Nothing is shipped here.
CREATE TABLE License_Activation (
  License_Key VARCHAR(100) NOT NULL PRIMARY KEY,
  Activation_Details TEXT NOT NULL
);

-- DocumentManagementService: folder per organisation and document type (Default_Location ends with
-- a path separator; DocType_Id 2 = WO workflow, 3 = RA-bill workflow, 34 = client logo), and records
CREATE TABLE Document_Path (
  GUID INT NOT NULL,
  DocType_Id INT NOT NULL,
  DocType_Name VARCHAR(100) NOT NULL,
  Default_Location VARCHAR(500) NULL,
  PRIMARY KEY (GUID, DocType_Id)
);
CREATE TABLE Documents (
  Doc_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL,
  DocType_Id INT NOT NULL,
  Ref_Id INT NOT NULL,
  Location VARCHAR(500) NOT NULL,
  Remark VARCHAR(500) NULL
);

DELIMITER //
-- Login (CustomClasses.License_Faith, after the licence server accepted the key).
CREATE PROCEDURE Sp_License_Activation_InsertUpdate(IN License_Key VARCHAR(100), IN Activation_Details TEXT)
BEGIN
  INSERT INTO License_Activation (License_Key, Activation_Details) VALUES (License_Key, Activation_Details)
  ON DUPLICATE KEY UPDATE Activation_Details = VALUES(Activation_Details);
END //

-- Login (CustomClasses.License_Read and License_Faith): the stored activation of the key.
CREATE PROCEDURE SP_Web_GetLicense_ActivationDetails(IN License_Key VARCHAR(100))
BEGIN
  SELECT a.Activation_Details FROM License_Activation a WHERE a.License_Key = License_Key;
END //
DELIMITER ;

-- ---- The module pages' tables and procedures ----
USE TELDAREXAdmin;

-- Work completion
USE TELDAREXAdmin;
-- Documents shown by appimagegallery.ascx.
DELIMITER //

-- WorkCompletionDL.GetAppDocuments: the files kept for a record (Ref_ID) of a document type, with the type's folder.
DROP PROCEDURE IF EXISTS TeldarexAdmin.Sp_web_GetAppDocuments //
CREATE PROCEDURE TeldarexAdmin.Sp_web_GetAppDocuments(IN Ref_ID INT, IN Doc_typeID INT, IN GUID INT)
BEGIN
  SELECT d.Doc_Id, d.Location, IFNULL(p.Default_Location, '') AS TypeLocation, d.Remark
  FROM TeldarexAdmin.Documents d
  LEFT JOIN TeldarexAdmin.Document_Path p ON p.GUID = d.GUID AND p.DocType_Id = d.DocType_Id
  WHERE d.Ref_Id = Ref_ID AND d.DocType_Id = Doc_typeID AND d.GUID = GUID
  ORDER BY d.Doc_Id;
END //

DELIMITER ;
