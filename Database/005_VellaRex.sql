-- VellaRex (the key-card interface): the key-card log DATA_FOLogKeyCard (SyviVex.DATA_FOLogKeyCard_CLS)
-- and the rooms with their locks (DMUC_FOPhong, read by frmMain as a BLData60.BLColMaTenParent).
-- Procedures are <Table>_<Verb>; parameters are the client's names without '@'. Re-runnable.
SET NAMES utf8mb4;
CREATE DATABASE IF NOT EXISTS HotelSystem CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE HotelSystem;

-- Parent is the request/result state (LockStatus): 0 CreateKey, 1 CreateKeySuccess, 2 CheckOutKey,
-- 3 CheckOutKeySucsess. The front office leaves rows in 0 or 2; the interface turns them into 1 or 3.
-- Column order is the row layout _Load returns (read by position, 0..13).
CREATE TABLE IF NOT EXISTS DATA_FOLogKeyCard (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NULL,
    InHouse INT NULL,
    CardNo INT NULL,
    SoPhong VARCHAR(10) NULL,
    DateIn DATETIME NULL,
    DateOut DATETIME NULL,
    TGTN DATETIME NULL,
    NguoiDung INT NULL,
    CapDo INT NULL,
    GhiChu TEXT NULL,
    GuestName VARCHAR(255) NULL,
    UserName VARCHAR(255) NULL,
    IsCopyKey INT NULL,
    PRIMARY KEY (ID),
    KEY IX_LogKeyCard_Parent (Parent)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Rooms: Ma is the room number, GhiChu the lock the key is written for, Parent 0.
CREATE TABLE IF NOT EXISTS DMUC_FOPhong (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    Ma VARCHAR(255) NOT NULL DEFAULT '',
    Ten VARCHAR(255) NOT NULL DEFAULT '',
    GhiChu VARCHAR(255) NULL,
    PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

INSERT IGNORE INTO DMUC_FOPhong (ID, Parent, Ma, Ten, GhiChu) VALUES
    (1, 0, '101', 'Phòng 101', '0101'),
    (2, 0, '102', 'Phòng 102', '0102'),
    (3, 0, '103', 'Phòng 103', '0103'),
    (4, 0, '201', 'Phòng 201', '0201'),
    (5, 0, '202', 'Phòng 202', '0202');

DELIMITER //

DROP PROCEDURE IF EXISTS DATA_FOLogKeyCard_Load //
CREATE PROCEDURE DATA_FOLogKeyCard_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, InHouse, CardNo, SoPhong, DateIn, DateOut, TGTN, NguoiDung, CapDo, GhiChu,
           GuestName, UserName, IsCopyKey
    FROM DATA_FOLogKeyCard WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_FOLogKeyCard_Insert //
CREATE PROCEDURE DATA_FOLogKeyCard_Insert(INOUT mvarID INT, IN mvarParent INT, IN mvarInHouse INT,
    IN mvarCardNo INT, IN mvarSoPhong VARCHAR(10), IN mvarDateIn DATETIME, IN mvarDateOut DATETIME,
    IN mvarTGTN DATETIME, IN mvarNguoiDung INT, IN mvarCapDo INT, IN mvarGhiChu TEXT,
    IN mvarGuestName VARCHAR(255), IN mvarUserName VARCHAR(255), IN mvarIsCopyKey INT)
BEGIN
    INSERT INTO DATA_FOLogKeyCard (Parent, InHouse, CardNo, SoPhong, DateIn, DateOut, TGTN, NguoiDung,
        CapDo, GhiChu, GuestName, UserName, IsCopyKey)
    VALUES (mvarParent, mvarInHouse, mvarCardNo, mvarSoPhong, mvarDateIn, mvarDateOut, mvarTGTN,
        mvarNguoiDung, mvarCapDo, mvarGhiChu, mvarGuestName, mvarUserName, mvarIsCopyKey);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS DATA_FOLogKeyCard_Update //
CREATE PROCEDURE DATA_FOLogKeyCard_Update(IN mvarID INT, IN mvarParent INT, IN mvarInHouse INT,
    IN mvarCardNo INT, IN mvarSoPhong VARCHAR(10), IN mvarDateIn DATETIME, IN mvarDateOut DATETIME,
    IN mvarTGTN DATETIME, IN mvarNguoiDung INT, IN mvarCapDo INT, IN mvarGhiChu TEXT,
    IN mvarGuestName VARCHAR(255), IN mvarUserName VARCHAR(255), IN mvarIsCopyKey INT)
BEGIN
    UPDATE DATA_FOLogKeyCard SET Parent = mvarParent, InHouse = mvarInHouse, CardNo = mvarCardNo,
        SoPhong = mvarSoPhong, DateIn = mvarDateIn, DateOut = mvarDateOut, TGTN = mvarTGTN,
        NguoiDung = mvarNguoiDung, CapDo = mvarCapDo, GhiChu = mvarGhiChu, GuestName = mvarGuestName,
        UserName = mvarUserName, IsCopyKey = mvarIsCopyKey
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_FOLogKeyCard_Delete //
CREATE PROCEDURE DATA_FOLogKeyCard_Delete(IN mvarID INT)
BEGIN
    DELETE FROM DATA_FOLogKeyCard WHERE ID = mvarID;
END //

-- Every row in the state mvarParent.
DROP PROCEDURE IF EXISTS DATA_FOLogKeyCard_Delete_ByParent //
CREATE PROCEDURE DATA_FOLogKeyCard_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM DATA_FOLogKeyCard WHERE Parent = mvarParent;
END //

-- The highest ID (NULL when empty); the client adds 1.
DROP PROCEDURE IF EXISTS DATA_FOLogKeyCard_GetMaxID //
CREATE PROCEDURE DATA_FOLogKeyCard_GetMaxID()
BEGIN
    SELECT MAX(ID) FROM DATA_FOLogKeyCard;
END //

DROP PROCEDURE IF EXISTS DMUC_FOPhong_Load_All //
CREATE PROCEDURE DMUC_FOPhong_Load_All()
BEGIN
    SELECT ID, Parent, Ma, Ten, GhiChu FROM DMUC_FOPhong ORDER BY Ma;
END //

DELIMITER ;
