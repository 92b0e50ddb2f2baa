-- Schema of the eVUPro archive (MariaDB 10.11). The code names the same things differently from
-- file to file; one base table holds each thing and views give it the other names.
-- Load on a fresh server with db/setup.sh.

CREATE DATABASE corruser CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE corruser;

-- Cabinets (parent_id NULL), drawers (children of a cabinet) and folders (children of a drawer).
CREATE TABLE repo_node (
  id INT AUTO_INCREMENT PRIMARY KEY,
  parent_id INT NULL,
  name VARCHAR(255) NOT NULL DEFAULT '',
  created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  created_by VARCHAR(128) NOT NULL DEFAULT '',
  KEY (parent_id),
  FOREIGN KEY (parent_id) REFERENCES repo_node(id) ON DELETE CASCADE
);
CREATE TABLE node_rights (
  node_id INT NOT NULL, groupname VARCHAR(255) NOT NULL,
  PRIMARY KEY (node_id, groupname),
  FOREIGN KEY (node_id) REFERENCES repo_node(id) ON DELETE CASCADE
);
CREATE TABLE saved_search (
  id INT AUTO_INCREMENT PRIMARY KEY, node_id INT NOT NULL,
  name VARCHAR(255) NOT NULL DEFAULT '', criteria TEXT NULL,
  FOREIGN KEY (node_id) REFERENCES repo_node(id) ON DELETE CASCADE
);
CREATE TABLE foldermapping (
  subFolderID INT PRIMARY KEY, path VARCHAR(1024) NOT NULL DEFAULT '',
  FOREIGN KEY (subFolderID) REFERENCES repo_node(id) ON DELETE CASCADE
);
CREATE TABLE security_u (
  nodeID INT PRIMARY KEY, status TINYINT(1) NOT NULL DEFAULT 0,
  FOREIGN KEY (nodeID) REFERENCES repo_node(id) ON DELETE CASCADE
);

-- Documents, their stored file, their text and locks.
CREATE TABLE document (
  DocID INT AUTO_INCREMENT PRIMARY KEY,
  SFID INT NOT NULL,
  description VARCHAR(255) NOT NULL DEFAULT '',
  dateadded DATE NOT NULL DEFAULT (CURRENT_DATE),
  imagetype INT NOT NULL DEFAULT 0,
  KEY (SFID),
  FOREIGN KEY (SFID) REFERENCES repo_node(id) ON DELETE CASCADE
);
CREATE TABLE doc_text (
  doc_id INT PRIMARY KEY, keywords TEXT NULL, ocrtext LONGTEXT NULL,
  FOREIGN KEY (doc_id) REFERENCES document(DocID) ON DELETE CASCADE
);
CREATE TABLE doc_file (
  doc_id INT PRIMARY KEY, file_data LONGBLOB NULL,
  file_size BIGINT NOT NULL DEFAULT 0, file_name VARCHAR(255) NOT NULL DEFAULT '',
  FOREIGN KEY (doc_id) REFERENCES document(DocID) ON DELETE CASCADE
);
CREATE TABLE annotation (
  id INT AUTO_INCREMENT PRIMARY KEY, DocID INT NOT NULL, note TEXT NULL,
  FOREIGN KEY (DocID) REFERENCES document(DocID) ON DELETE CASCADE
);
CREATE TABLE docrights (
  objid INT NOT NULL, groupname VARCHAR(255) NOT NULL,
  PRIMARY KEY (objid, groupname),
  FOREIGN KEY (objid) REFERENCES document(DocID) ON DELETE CASCADE
);
-- docInfo.Lock looks only for the caller's own lock row, so each user of a document may hold one.
CREATE TABLE filelock (
  DocID INT NOT NULL, UserID VARCHAR(128) NOT NULL,
  locked_at DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  PRIMARY KEY (DocID, UserID),
  FOREIGN KEY (DocID) REFERENCES document(DocID) ON DELETE CASCADE
);
CREATE TABLE document_types (dt_id INT PRIMARY KEY, dt_name VARCHAR(64) NOT NULL);
INSERT INTO document_types VALUES (3,'Word'),(4,'Excel'),(5,'PowerPoint'),(6,'PDF'),(7,'Image'),(8,'Archive'),(9,'Mail');

-- Reminders; the due date is kept as ISO text (the code writes MM/dd/yyyy, the triggers turn it to ISO).
CREATE TABLE reminder_item (
  id INT AUTO_INCREMENT PRIMARY KEY, doc_id INT NOT NULL,
  due VARCHAR(19) NOT NULL, description VARCHAR(255) NOT NULL DEFAULT '',
  event_code INT NOT NULL DEFAULT -2,
  FOREIGN KEY (doc_id) REFERENCES document(DocID) ON DELETE CASCADE
);
DELIMITER //
CREATE TRIGGER reminder_bi BEFORE INSERT ON reminder_item FOR EACH ROW
  IF NEW.due REGEXP '^[0-9]{2}[^0-9][0-9]{2}[^0-9][0-9]{4}' THEN
    SET NEW.due = CONCAT(SUBSTRING(NEW.due, 7, 4), '-', SUBSTRING(NEW.due, 1, 2), '-', SUBSTRING(NEW.due, 4, 2));
  END IF//
CREATE TRIGGER reminder_bu BEFORE UPDATE ON reminder_item FOR EACH ROW
  IF NEW.due REGEXP '^[0-9]{2}[^0-9][0-9]{2}[^0-9][0-9]{4}' THEN
    SET NEW.due = CONCAT(SUBSTRING(NEW.due, 7, 4), '-', SUBSTRING(NEW.due, 1, 2), '-', SUBSTRING(NEW.due, 4, 2));
  END IF//
DELIMITER ;

-- Audit switches (one row per myLogging.AuditValues member) and the trail AuditEvent writes.
CREATE TABLE tblaudit (Id INT PRIMARY KEY, Name VARCHAR(100) NOT NULL, Active TINYINT(1) NOT NULL DEFAULT 1);
INSERT INTO tblaudit (Id, Name) VALUES (1,'Start application'),(2,'Exit application'),
  (3,'Enable Active Directory security'),(4,'Disable Active Directory security'),(5,'License installed'),
  (6,'Workstation removed from the license list'),(7,'Backup created'),(8,'System restored from a backup file'),
  (9,'Cabinet created'),(10,'Cabinet deleted'),(11,'Cabinet amended'),(12,'Folder created'),(13,'Folder deleted'),
  (14,'Folder moved'),(15,'Folder amended'),(16,'Sub Folder created'),(17,'Sub Folder deleted'),(18,'Sub Folder moved'),
  (19,'Sub Folder amended'),(20,'Document added'),(21,'Document deleted'),(22,'Document amended'),(23,'Document moved'),
  (24,'Document emailed'),(25,'Document copied'),(26,'Document printed'),(27,'Search performed');
CREATE TABLE audit_trail (
  id INT AUTO_INCREMENT PRIMARY KEY, event_id INT NOT NULL,
  client_time VARCHAR(32) NOT NULL DEFAULT '', logged_at DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  user_name VARCHAR(128) NOT NULL DEFAULT '', machine VARCHAR(128) NOT NULL DEFAULT '', info TEXT NULL,
  KEY (event_id)
);

-- Users, groups and permissions.
CREATE TABLE client_levels (id INT AUTO_INCREMENT PRIMARY KEY, client_level VARCHAR(255) NOT NULL, KEY (client_level));
CREATE TABLE permissions (per_func_name VARCHAR(64) PRIMARY KEY, per_holder INT NOT NULL DEFAULT 0);
INSERT INTO permissions VALUES ('ACCESS', 0);

-- System variables: licences ('License'), the licence list ('LicList'), seats ('LicUser'), business details.
CREATE TABLE systemvariables (
  ID INT AUTO_INCREMENT PRIMARY KEY, SystemValue VARCHAR(64) NOT NULL,
  ActualValue LONGTEXT NULL, Description VARCHAR(255) NOT NULL DEFAULT '',
  DefaultValue VARCHAR(255) NOT NULL DEFAULT '', created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY (SystemValue, Description)
);
INSERT INTO systemvariables (SystemValue, ActualValue, Description, DefaultValue) VALUES
  ('BizInfo', '', 'CurrentBusiness', ''), ('LicOwnerName', '', '', 'True'), ('ProductVersion', '', '', '');

-- The other names of the tree.
CREATE VIEW cabinet AS SELECT id, name, created, created_by AS createdby FROM repo_node WHERE parent_id IS NULL;
CREATE VIEW cabinets AS SELECT id, name, id AS cab_id, name AS cab_name, id AS cabinetid, name AS description,
  created, created_by AS createdby FROM repo_node WHERE parent_id IS NULL;
CREATE VIEW tblcabinet AS SELECT id AS autoid, name FROM repo_node WHERE parent_id IS NULL;
CREATE VIEW folders AS SELECT id AS folderid, parent_id AS cabinetid, name AS description, name AS foldername,
  created AS createdon, created_by AS createdby, id, name, parent_id AS drawerID,
  id AS fld_id, name AS fld_name, parent_id AS fld_parent FROM repo_node WHERE parent_id IS NOT NULL;
CREATE VIEW drawers AS SELECT id, name, parent_id AS cabinetID, created, created_by AS createdby FROM repo_node WHERE parent_id IS NOT NULL;
CREATE VIEW tblfolders AS SELECT id AS autoid, name, parent_id AS cabinetid FROM repo_node WHERE parent_id IS NOT NULL;
CREATE VIEW tblsubdir AS SELECT id AS autoid, name, parent_id AS parentID FROM repo_node WHERE parent_id IS NOT NULL;
CREATE VIEW folder AS SELECT id, parent_id AS carid, name FROM repo_node WHERE parent_id IS NOT NULL;
CREATE VIEW subfolders AS SELECT id AS subfolderid, parent_id AS folderid, name AS subfolderdesc,
  created AS createdOn, created_by AS createdBy FROM repo_node WHERE parent_id IS NOT NULL;
CREATE VIEW metadata_folder AS SELECT id AS ID, name FROM repo_node;
CREATE VIEW relatedtables AS SELECT id AS relatedtableid, name FROM repo_node WHERE parent_id IS NOT NULL;
CREATE VIEW grouprights AS SELECT node_id AS subfolderid, groupname FROM node_rights;
CREATE VIEW folder_rights AS SELECT node_id AS FolderID, groupname FROM node_rights;
CREATE VIEW searches AS SELECT id, node_id AS folderid, name, criteria FROM saved_search;
CREATE VIEW query_criteria AS SELECT id, node_id AS FolderID, name, criteria FROM saved_search;

-- The other names of documents, their files, text and locks.
CREATE VIEW Document AS SELECT * FROM document;
CREATE VIEW doc AS SELECT DocID AS id, SFID AS rid, dateadded AS docdate, description FROM document;
CREATE VIEW objects AS SELECT DocID AS objid, SFID AS subfolderid, description FROM document;
CREATE VIEW Document_Text AS SELECT doc_id AS doc_ID, doc_id AS did, keywords, ocrtext FROM doc_text;
CREATE VIEW S_srdIndex AS SELECT doc_id AS ID, ocrtext AS content FROM doc_text;
CREATE VIEW filecontent AS SELECT doc_id AS DocID, file_data, file_size, file_name FROM doc_file;
CREATE VIEW Document_Files AS SELECT doc_id AS DOCID, file_data, file_size, file_name FROM doc_file;
CREATE VIEW FileLock AS SELECT * FROM filelock;
CREATE VIEW Filelock AS SELECT * FROM filelock;
CREATE VIEW S_srdVersion AS SELECT DocID AS srdID, UserID AS lockedBy, locked_at FROM filelock;
CREATE VIEW schedules AS SELECT id AS schedId, due AS dueDate, doc_id AS objId, description AS schedDescription, event_code FROM reminder_item;
CREATE VIEW tblReminder AS SELECT id AS reminderID, doc_id AS documentID, due AS reminderDateTime,
  description AS considerations, event_code AS eventCode FROM reminder_item;
CREATE VIEW Reminder AS SELECT id AS ReminderID, doc_id AS DocID, due AS ReminderDate, description AS ReminderDesc FROM reminder_item;
CREATE VIEW review_holder_type AS SELECT id AS rht_id, client_level AS rht_holder_id FROM client_levels;
CREATE VIEW SystemVariables AS SELECT * FROM systemvariables;
CREATE VIEW systemVariables AS SELECT * FROM systemvariables;
CREATE VIEW systemhardware AS SELECT
  COALESCE((SELECT ActualValue FROM systemvariables WHERE SystemValue = 'BizInfo' AND Description = 'CurrentBusiness' LIMIT 1), '') AS MContact,
  (SELECT COUNT(*) FROM systemvariables WHERE SystemValue = 'LicList') AS Licenses,
  COALESCE((SELECT ActualValue FROM systemvariables WHERE SystemValue = 'ProductVersion' LIMIT 1), '') AS ProductInstalledVersion;

DELIMITER //
-- Stores a new document with its file and text; answers the new DocID as its first result column.
CREATE PROCEDURE Populate_doc(IN NewDoc VARCHAR(255), IN newdate DATE, IN newType INT, IN newFullText LONGTEXT,
    IN newSFid INT, IN imgb LONGBLOB, IN lngSize BIGINT, IN strFileName VARCHAR(255), OUT rv INT)
BEGIN
  INSERT INTO document (SFID, description, dateadded, imagetype)
    VALUES (newSFid, COALESCE(NewDoc, ''), COALESCE(newdate, CURRENT_DATE), COALESCE(newType, 0));
  SET rv = LAST_INSERT_ID();
  INSERT INTO doc_file (doc_id, file_data, file_size, file_name) VALUES (rv, imgb, COALESCE(lngSize, 0), COALESCE(strFileName, ''));
  INSERT INTO doc_text (doc_id, keywords, ocrtext) VALUES (rv, NewDoc, newFullText);
  SELECT rv AS DocID;
END//

-- Replaces the stored file of a document.
CREATE PROCEDURE UpdateNoteContent(IN newDocID INT, IN imgb LONGBLOB, IN lngSize BIGINT, IN strFileName VARCHAR(255))
BEGIN
  INSERT INTO doc_file (doc_id, file_data, file_size, file_name) VALUES (newDocID, imgb, COALESCE(lngSize, 0), COALESCE(strFileName, ''))
  ON DUPLICATE KEY UPDATE file_data = imgb, file_size = COALESCE(lngSize, 0), file_name = COALESCE(strFileName, file_name);
END//

-- Answers the coded commands of myAuthLib and myLogging (mcQ in Constants.vb): the statement text,
-- q, carries "-- " then a three-digit code and its payload.
CREATE FUNCTION mcq(q LONGTEXT) RETURNS LONGTEXT MODIFIES SQL DATA
BEGIN
  DECLARE cmd LONGTEXT DEFAULT SUBSTRING(q, LOCATE('-- ', q) + 3);
  DECLARE code CHAR(3);
  DECLARE arg LONGTEXT;
  DECLARE n INT;
  IF RIGHT(cmd, 1) = '\n' THEN SET cmd = LEFT(cmd, CHAR_LENGTH(cmd) - 1); END IF;
  IF RIGHT(cmd, 1) = '\r' THEN SET cmd = LEFT(cmd, CHAR_LENGTH(cmd) - 1); END IF;
  SET code = LEFT(cmd, 3), arg = SUBSTRING(cmd, 4);
  CASE code
  WHEN '999' THEN  -- number of licence lists loaded
    RETURN (SELECT COUNT(DISTINCT ActualValue) FROM systemvariables WHERE SystemValue = 'LicList');
  WHEN '998' THEN  -- first seat of the licence list that no machine holds
    RETURN COALESCE((SELECT MIN(l.ID) FROM systemvariables l WHERE l.SystemValue = 'LicList'
      AND NOT EXISTS (SELECT 1 FROM systemvariables u WHERE u.SystemValue = 'LicUser' AND u.DefaultValue = CAST(l.ID AS CHAR))), 0);
  WHEN '101' THEN  -- the seat this machine holds
    RETURN COALESCE((SELECT MAX(CAST(DefaultValue AS UNSIGNED)) FROM systemvariables WHERE SystemValue = 'LicUser' AND Description = arg), 0);
  WHEN '102' THEN  -- add a seat carrying the licence list
    SET n = (SELECT COUNT(*) FROM systemvariables WHERE SystemValue = 'LicList');
    INSERT INTO systemvariables (SystemValue, ActualValue, Description, DefaultValue) VALUES ('LicList', arg, CONCAT('Seat ', n + 1), 'True');
    RETURN '1';
  WHEN '506' THEN  -- <machine><date><seat: take or refresh the seat for the machine
    SET arg = TRIM(LEADING '<' FROM TRIM(TRAILING '>' FROM arg));
    IF EXISTS (SELECT 1 FROM systemvariables WHERE SystemValue = 'LicUser' AND Description = SUBSTRING_INDEX(arg, '><', 1)) THEN
      UPDATE systemvariables SET ActualValue = SUBSTRING_INDEX(SUBSTRING_INDEX(arg, '><', 2), '><', -1), DefaultValue = SUBSTRING_INDEX(arg, '><', -1)
        WHERE SystemValue = 'LicUser' AND Description = SUBSTRING_INDEX(arg, '><', 1);
    ELSE
      INSERT INTO systemvariables (SystemValue, ActualValue, Description, DefaultValue)
        VALUES ('LicUser', SUBSTRING_INDEX(SUBSTRING_INDEX(arg, '><', 2), '><', -1), SUBSTRING_INDEX(arg, '><', 1), SUBSTRING_INDEX(arg, '><', -1));
    END IF;
    RETURN '1';
  WHEN '700' THEN  -- the licence data: the installed licence, else the licence list
    RETURN COALESCE((SELECT ActualValue FROM systemvariables WHERE SystemValue = 'License' AND ActualValue <> 'False' ORDER BY ID DESC LIMIT 1),
      (SELECT ActualValue FROM systemvariables WHERE SystemValue = 'LicList' ORDER BY ID LIMIT 1), '');
  WHEN '702' THEN  -- when the licence list was loaded
    RETURN DATE_FORMAT(COALESCE((SELECT MIN(created) FROM systemvariables WHERE SystemValue = 'LicList'), NOW()), '%Y-%m-%d %H:%i:%s');
  WHEN '515' THEN  -- is the audit of this event on
    RETURN COALESCE((SELECT Active FROM tblaudit WHERE Id = CAST(arg AS UNSIGNED)), 0);
  WHEN '502' THEN  -- event<date><user><machine><info>: write an audit-trail row
    SET n = CAST(LEFT(arg, LOCATE('<', arg) - 1) AS UNSIGNED);
    SET arg = SUBSTRING(arg, LOCATE('<', arg) + 1);
    IF RIGHT(arg, 1) = '>' THEN SET arg = LEFT(arg, CHAR_LENGTH(arg) - 1); END IF;
    INSERT INTO audit_trail (event_id, client_time, user_name, machine, info) VALUES (n,
      LEFT(SUBSTRING_INDEX(arg, '><', 1), 32), SUBSTRING_INDEX(SUBSTRING_INDEX(arg, '><', 2), '><', -1),
      SUBSTRING_INDEX(SUBSTRING_INDEX(arg, '><', 3), '><', -1),
      SUBSTRING(arg, CHAR_LENGTH(SUBSTRING_INDEX(arg, '><', 3)) + 3));
    RETURN '1';
  ELSE
    RETURN '0';
  END CASE;
END//
DELIMITER ;

-- iMonitor.permissions, read by the add-document wizard, is a view over corruser's table.
CREATE DATABASE iMonitor CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE VIEW iMonitor.permissions AS SELECT per_func_name, per_holder FROM corruser.permissions;
