-- The licence database: one row a licence code; activedat stays '' until the code is used.
CREATE DATABASE IF NOT EXISTS lcdata CHARACTER SET utf8mb4;
CREATE TABLE IF NOT EXISTS lcdata.imgcombine_active (
    code VARCHAR(64) NOT NULL PRIMARY KEY,
    computername VARCHAR(255) NOT NULL DEFAULT '',
    activedat VARCHAR(10) NOT NULL DEFAULT '',
    activetim VARCHAR(6) NOT NULL DEFAULT ''
);
