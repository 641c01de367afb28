-- DalneRen: the action log BS_DATA_TheoDoiHoatDong and every procedure the code calls on it.
-- Load procedures return 0 ID, 1 Parent (user ID), 2 TableID, 3 ActionID, 4 ObjectID, 5 NgayThang.
-- Date ranges take whole days: from the day of mvarNgayDau to the day of mvarNgayCuoi, both included.
-- Re-runnable.
SET NAMES utf8mb4;
CREATE DATABASE IF NOT EXISTS HotelSystem CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE HotelSystem;

CREATE TABLE IF NOT EXISTS BS_DATA_TheoDoiHoatDong (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    TableID INT NOT NULL DEFAULT 0,
    ActionID INT NOT NULL DEFAULT 0,
    ObjectID INT NOT NULL DEFAULT 0,
    NgayThang DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    PRIMARY KEY (ID),
    KEY IX_TheoDoiHoatDong_NgayThang (NgayThang),
    KEY IX_TheoDoiHoatDong_Parent (Parent)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

DELIMITER //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Load //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, TableID, ActionID, ObjectID, NgayThang
    FROM BS_DATA_TheoDoiHoatDong WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Load_All //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Load_All()
BEGIN
    SELECT ID, Parent, TableID, ActionID, ObjectID, NgayThang
    FROM BS_DATA_TheoDoiHoatDong ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Load_ByParent //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Load_ByParent(IN mvarParent INT)
BEGIN
    SELECT ID, Parent, TableID, ActionID, ObjectID, NgayThang
    FROM BS_DATA_TheoDoiHoatDong WHERE Parent = mvarParent ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Load_ByNgayThang //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Load_ByNgayThang(IN mvarNgayDau DATETIME, IN mvarNgayCuoi DATETIME)
BEGIN
    SELECT ID, Parent, TableID, ActionID, ObjectID, NgayThang
    FROM BS_DATA_TheoDoiHoatDong
    WHERE NgayThang >= DATE(mvarNgayDau) AND NgayThang < DATE(mvarNgayCuoi) + INTERVAL 1 DAY
    ORDER BY NgayThang, ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Load_ByNgayThangActionID //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Load_ByNgayThangActionID(IN mvarNgayDau DATETIME,
    IN mvarNgayCuoi DATETIME, IN mvarActionID INT)
BEGIN
    SELECT ID, Parent, TableID, ActionID, ObjectID, NgayThang
    FROM BS_DATA_TheoDoiHoatDong
    WHERE NgayThang >= DATE(mvarNgayDau) AND NgayThang < DATE(mvarNgayCuoi) + INTERVAL 1 DAY
      AND ActionID = mvarActionID
    ORDER BY NgayThang, ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Load_ByObjectID //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Load_ByObjectID(IN mvarObjectID INT)
BEGIN
    SELECT ID, Parent, TableID, ActionID, ObjectID, NgayThang
    FROM BS_DATA_TheoDoiHoatDong WHERE ObjectID = mvarObjectID ORDER BY NgayThang, ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Load_ByActionID //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Load_ByActionID(IN mvarActionID INT)
BEGIN
    SELECT ID, Parent, TableID, ActionID, ObjectID, NgayThang
    FROM BS_DATA_TheoDoiHoatDong WHERE ActionID = mvarActionID ORDER BY NgayThang, ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Load_ByNgayThangVaUser //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Load_ByNgayThangVaUser(IN mvarNgayDau DATETIME,
    IN mvarNgayCuoi DATETIME, IN mvarUserID INT)
BEGIN
    SELECT ID, Parent, TableID, ActionID, ObjectID, NgayThang
    FROM BS_DATA_TheoDoiHoatDong
    WHERE NgayThang >= DATE(mvarNgayDau) AND NgayThang < DATE(mvarNgayCuoi) + INTERVAL 1 DAY
      AND Parent = mvarUserID
    ORDER BY NgayThang, ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Insert //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Insert(INOUT mvarID INT, IN mvarParent INT,
    IN mvarTableID INT, IN mvarActionID INT, IN mvarObjectID INT, IN mvarNgayThang DATETIME)
BEGIN
    INSERT INTO BS_DATA_TheoDoiHoatDong (Parent, TableID, ActionID, ObjectID, NgayThang)
    VALUES (mvarParent, mvarTableID, mvarActionID, mvarObjectID, mvarNgayThang);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Update //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Update(IN mvarID INT, IN mvarParent INT,
    IN mvarTableID INT, IN mvarActionID INT, IN mvarObjectID INT, IN mvarNgayThang DATETIME)
BEGIN
    UPDATE BS_DATA_TheoDoiHoatDong
    SET Parent = mvarParent, TableID = mvarTableID, ActionID = mvarActionID,
        ObjectID = mvarObjectID, NgayThang = mvarNgayThang
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Delete //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Delete(IN mvarID INT)
BEGIN
    DELETE FROM BS_DATA_TheoDoiHoatDong WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Delete_ByParent //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM BS_DATA_TheoDoiHoatDong WHERE Parent = mvarParent;
END //

DELIMITER ;
