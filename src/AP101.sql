-- AP101 schema: the tables that the area and table set-up reads and writes (MariaDB, run with
-- lower_case_table_names=1, as the code spells the names in mixed case).
CREATE TABLE IF NOT EXISTS TBLAREA (
  RNo INT AUTO_INCREMENT PRIMARY KEY,
  AreaNo INT NOT NULL DEFAULT 0,
  AreaName VARCHAR(50) NOT NULL DEFAULT '',
  Remark VARCHAR(100) NOT NULL DEFAULT '',
  FileDate DATETIME NULL,
  UpdDate DATETIME NULL
) DEFAULT CHARSET = utf8mb4;

CREATE TABLE IF NOT EXISTS TBLINFO (
  RNo INT AUTO_INCREMENT PRIMARY KEY,
  AreaNo INT NOT NULL DEFAULT 0,
  TblNo INT NOT NULL DEFAULT 0,
  TblName VARCHAR(30) NOT NULL DEFAULT '',
  TblType VARCHAR(20) NOT NULL DEFAULT '',
  TblSeat INT NOT NULL DEFAULT 0,
  Remark VARCHAR(100) NOT NULL DEFAULT '',
  RoomPrice INT NOT NULL DEFAULT 0,
  FileDate DATETIME NULL,
  UpdDate DATETIME NULL,
  RoomPriceS INT NOT NULL DEFAULT 0,
  SeqCount INT NOT NULL DEFAULT 0,
  DispTop INT NOT NULL DEFAULT 0,
  DispLeft INT NOT NULL DEFAULT 0,
  DispWidth INT NOT NULL DEFAULT 0,
  DispHeight INT NOT NULL DEFAULT 0
) DEFAULT CHARSET = utf8mb4;

-- Orders: one is open while OPDate is NULL and BillTime empty.
CREATE TABLE IF NOT EXISTS OrderH (
  RNo INT AUTO_INCREMENT PRIMARY KEY,
  TblName VARCHAR(30) NOT NULL DEFAULT '',
  OPDate DATETIME NULL,
  BillTime VARCHAR(20) NULL
) DEFAULT CHARSET = utf8mb4;

-- Site parameters read by GetParamValue, such as MPOURL (the ordering page's address).
CREATE TABLE IF NOT EXISTS SysParam (
  ParamName VARCHAR(50) PRIMARY KEY,
  ParamValue VARCHAR(255) NOT NULL DEFAULT ''
) DEFAULT CHARSET = utf8mb4;
