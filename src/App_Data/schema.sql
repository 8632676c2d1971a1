-- Inventory database: the tables and columns that the dashboard's classes read
DROP DATABASE IF EXISTS inventory;
CREATE DATABASE inventory DEFAULT CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'inventory'@'127.0.0.1' IDENTIFIED BY 'inventory';
CREATE USER IF NOT EXISTS 'inventory'@'localhost' IDENTIFIED BY 'inventory';
GRANT ALL ON inventory.* TO 'inventory'@'127.0.0.1', 'inventory'@'localhost';
USE inventory;

CREATE TABLE shop_data (shopid INT PRIMARY KEY, shopname VARCHAR(100) NOT NULL);
CREATE TABLE staffroleinventory (staffroleid INT, shopid INT, PRIMARY KEY (staffroleid, shopid));
CREATE TABLE vendor (vendorid INT PRIMARY KEY, vendorname VARCHAR(100) NOT NULL);
-- one row: the program's settings
CREATE TABLE property (receivefrompage INT NOT NULL DEFAULT 0, hastemplatefeature INT NOT NULL DEFAULT 0, hasprefinishfeature INT NOT NULL DEFAULT 0);

CREATE TABLE permissiongroup (permissiongroupid INT, langid INT, permissiongroupname VARCHAR(100) NOT NULL, PRIMARY KEY (permissiongroupid, langid));
CREATE TABLE permissionitem (permissionitemid INT, langid INT, permissiongroupid INT NOT NULL, permissionitemname VARCHAR(100) NOT NULL,
    permissionitemurl VARCHAR(255) NOT NULL, PRIMARY KEY (permissionitemid, langid));
CREATE TABLE staffpermission (staffroleid INT, permissionitemid INT, PRIMARY KEY (staffroleid, permissionitemid));

CREATE TABLE documenttype (documenttypeid INT, langid INT, documenttypename VARCHAR(100) NOT NULL, PRIMARY KEY (documenttypeid, langid));
-- a request type, the transfer that answers it and the type that receives that transfer
CREATE TABLE transfergroup (transfergroupid INT PRIMARY KEY, requestdocumenttypeid INT NOT NULL, transferdocumenttypeid INT NOT NULL,
    receivedocumenttypeid INT NOT NULL, permissionobjectid INT NOT NULL);

-- documentstatus: 1 waits for approval, 2 approved; refdocumentid/refshopid: the document that this one receives or answers
CREATE TABLE document (documentid INT, shopid INT, documenttypeid INT NOT NULL, documentnumber VARCHAR(50) NOT NULL, documentdate DATE NOT NULL,
    documentnote VARCHAR(255) NOT NULL DEFAULT '', documentstatus INT NOT NULL, toinventoryid INT NOT NULL DEFAULT 0, vendorid INT NOT NULL DEFAULT 0,
    documentheader INT NOT NULL DEFAULT 0, refdocumentid INT NOT NULL DEFAULT 0, refshopid INT NOT NULL DEFAULT 0,
    documentbatchid INT NOT NULL DEFAULT 0, documentbatchshopid INT NOT NULL DEFAULT 0, currentaccessstaffid INT NOT NULL DEFAULT 0,
    PRIMARY KEY (documentid, shopid));
-- packing batches of documents
CREATE TABLE documentbatch (documentbatchid INT, shopid INT, currentaccessstaffid INT NOT NULL DEFAULT 0, PRIMARY KEY (documentbatchid, shopid));
