-- DalneRen: the action log BS_DATA_TheoDoiHoatDong, the value-change log BS_DATA_TheoDoiGiaTri,
-- the shifts BS_DATA_TraceShift, and every procedure the code calls on them.
-- Action-log loads return 0 ID, 1 Parent (user ID), 2 TableID, 3 ActionID, 4 ObjectID, 5 NgayThang.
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

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiHoatDong_Load_ByNgayThangObjectID //
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Load_ByNgayThangObjectID(IN mvarNgayDau DATETIME,
    IN mvarNgayCuoi DATETIME, IN mvarObjectID INT)
BEGIN
    SELECT ID, Parent, TableID, ActionID, ObjectID, NgayThang
    FROM BS_DATA_TheoDoiHoatDong
    WHERE NgayThang >= DATE(mvarNgayDau) AND NgayThang < DATE(mvarNgayCuoi) + INTERVAL 1 DAY
      AND ObjectID = mvarObjectID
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

-- ---------------------------------------------------------------------------------------------
-- BS_DATA_TheoDoiGiaTri (value changes): 0 ID, 1 Parent, 2 NgayThang, 3 OldValue, 4 NewValue,
-- 5 FlagType, 6 Status, 7 NguoiDung (user ID), 8 TGTN (entry time)
-- ---------------------------------------------------------------------------------------------
DELIMITER ;
CREATE TABLE IF NOT EXISTS BS_DATA_TheoDoiGiaTri (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    NgayThang DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    OldValue DOUBLE NOT NULL DEFAULT 0,
    NewValue DOUBLE NOT NULL DEFAULT 0,
    FlagType INT NOT NULL DEFAULT 0,
    Status INT NOT NULL DEFAULT 0,
    NguoiDung INT NOT NULL DEFAULT 0,
    TGTN DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    PRIMARY KEY (ID),
    KEY IX_TheoDoiGiaTri_Parent (Parent),
    KEY IX_TheoDoiGiaTri_NgayThang (NgayThang)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Shifts: 0 ID, 1 Parent, 2 ShiftCode, 3 NgayThang, 4 UserName (user ID), 5 UserNameLogin,
-- 6 OpenTime, 7 CloseTime, 8 Status (0 opened, 1 closed), 9 FlagType, 10 CloseBy, 11 GhiChu
CREATE TABLE IF NOT EXISTS BS_DATA_TraceShift (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    ShiftCode VARCHAR(5) NOT NULL DEFAULT '',
    NgayThang DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    UserName INT NOT NULL DEFAULT 0,
    UserNameLogin VARCHAR(30) NOT NULL DEFAULT '',
    OpenTime DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    CloseTime DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    Status INT NOT NULL DEFAULT 0,
    FlagType INT NOT NULL DEFAULT 0,
    CloseBy VARCHAR(30) NOT NULL DEFAULT '',
    GhiChu VARCHAR(50) NOT NULL DEFAULT '',
    PRIMARY KEY (ID),
    KEY IX_TraceShift_UserName (UserName, Status),
    KEY IX_TraceShift_NgayThang (NgayThang)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

DELIMITER //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiGiaTri_Load //
CREATE PROCEDURE BS_DATA_TheoDoiGiaTri_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, NgayThang, OldValue, NewValue, FlagType, Status, NguoiDung, TGTN
    FROM BS_DATA_TheoDoiGiaTri WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiGiaTri_Load_All //
CREATE PROCEDURE BS_DATA_TheoDoiGiaTri_Load_All()
BEGIN
    SELECT ID, Parent, NgayThang, OldValue, NewValue, FlagType, Status, NguoiDung, TGTN
    FROM BS_DATA_TheoDoiGiaTri ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiGiaTri_Load_ByParent //
CREATE PROCEDURE BS_DATA_TheoDoiGiaTri_Load_ByParent(IN mvarParent INT)
BEGIN
    SELECT ID, Parent, NgayThang, OldValue, NewValue, FlagType, Status, NguoiDung, TGTN
    FROM BS_DATA_TheoDoiGiaTri WHERE Parent = mvarParent ORDER BY NgayThang, ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiGiaTri_Load_ByNgayThang //
CREATE PROCEDURE BS_DATA_TheoDoiGiaTri_Load_ByNgayThang(IN mvarNgayDau DATETIME, IN mvarNgayCuoi DATETIME)
BEGIN
    SELECT ID, Parent, NgayThang, OldValue, NewValue, FlagType, Status, NguoiDung, TGTN
    FROM BS_DATA_TheoDoiGiaTri
    WHERE NgayThang >= DATE(mvarNgayDau) AND NgayThang < DATE(mvarNgayCuoi) + INTERVAL 1 DAY
    ORDER BY NgayThang, ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiGiaTri_Insert //
CREATE PROCEDURE BS_DATA_TheoDoiGiaTri_Insert(INOUT mvarID INT, IN mvarParent INT,
    IN mvarNgayThang DATETIME, IN mvarOldValue DOUBLE, IN mvarNewValue DOUBLE, IN mvarFlagType INT,
    IN mvarStatus INT, IN mvarNguoiDung INT, IN mvarTGTN DATETIME)
BEGIN
    INSERT INTO BS_DATA_TheoDoiGiaTri (Parent, NgayThang, OldValue, NewValue, FlagType, Status,
        NguoiDung, TGTN)
    VALUES (mvarParent, mvarNgayThang, mvarOldValue, mvarNewValue, mvarFlagType, mvarStatus,
        mvarNguoiDung, mvarTGTN);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiGiaTri_Update //
CREATE PROCEDURE BS_DATA_TheoDoiGiaTri_Update(IN mvarID INT, IN mvarParent INT,
    IN mvarNgayThang DATETIME, IN mvarOldValue DOUBLE, IN mvarNewValue DOUBLE, IN mvarFlagType INT,
    IN mvarStatus INT, IN mvarNguoiDung INT, IN mvarTGTN DATETIME)
BEGIN
    UPDATE BS_DATA_TheoDoiGiaTri
    SET Parent = mvarParent, NgayThang = mvarNgayThang, OldValue = mvarOldValue,
        NewValue = mvarNewValue, FlagType = mvarFlagType, Status = mvarStatus,
        NguoiDung = mvarNguoiDung, TGTN = mvarTGTN
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiGiaTri_Delete //
CREATE PROCEDURE BS_DATA_TheoDoiGiaTri_Delete(IN mvarID INT)
BEGIN
    DELETE FROM BS_DATA_TheoDoiGiaTri WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TheoDoiGiaTri_Delete_ByParent //
CREATE PROCEDURE BS_DATA_TheoDoiGiaTri_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM BS_DATA_TheoDoiGiaTri WHERE Parent = mvarParent;
END //

-- ---------------------------------------------------------------------------------------------
-- BS_DATA_TraceShift
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_Load //
CREATE PROCEDURE BS_DATA_TraceShift_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, ShiftCode, NgayThang, UserName, UserNameLogin, OpenTime, CloseTime,
           Status, FlagType, CloseBy, GhiChu
    FROM BS_DATA_TraceShift WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_Load_All //
CREATE PROCEDURE BS_DATA_TraceShift_Load_All()
BEGIN
    SELECT ID, Parent, ShiftCode, NgayThang, UserName, UserNameLogin, OpenTime, CloseTime,
           Status, FlagType, CloseBy, GhiChu
    FROM BS_DATA_TraceShift ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_Load_ByStatus //
CREATE PROCEDURE BS_DATA_TraceShift_Load_ByStatus(IN mvarStatus INT)
BEGIN
    SELECT ID, Parent, ShiftCode, NgayThang, UserName, UserNameLogin, OpenTime, CloseTime,
           Status, FlagType, CloseBy, GhiChu
    FROM BS_DATA_TraceShift WHERE Status = mvarStatus ORDER BY OpenTime, ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_Load_ByParent //
CREATE PROCEDURE BS_DATA_TraceShift_Load_ByParent(IN mvarParent INT)
BEGIN
    SELECT ID, Parent, ShiftCode, NgayThang, UserName, UserNameLogin, OpenTime, CloseTime,
           Status, FlagType, CloseBy, GhiChu
    FROM BS_DATA_TraceShift WHERE Parent = mvarParent ORDER BY OpenTime, ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_Load_ByNgayThang //
CREATE PROCEDURE BS_DATA_TraceShift_Load_ByNgayThang(IN mvarNgayDau DATETIME, IN mvarNgayCuoi DATETIME)
BEGIN
    SELECT ID, Parent, ShiftCode, NgayThang, UserName, UserNameLogin, OpenTime, CloseTime,
           Status, FlagType, CloseBy, GhiChu
    FROM BS_DATA_TraceShift
    WHERE NgayThang >= DATE(mvarNgayDau) AND NgayThang < DATE(mvarNgayCuoi) + INTERVAL 1 DAY
    ORDER BY OpenTime, ID;
END //

-- The first shift the login opened on the day of mvarNgayThang.
DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_Load_First_Login //
CREATE PROCEDURE BS_DATA_TraceShift_Load_First_Login(IN mvarUserName VARCHAR(30), IN mvarNgayThang DATETIME)
BEGIN
    SELECT ID, Parent, ShiftCode, NgayThang, UserName, UserNameLogin, OpenTime, CloseTime,
           Status, FlagType, CloseBy, GhiChu
    FROM BS_DATA_TraceShift
    WHERE UserNameLogin = mvarUserName
      AND NgayThang >= DATE(mvarNgayThang) AND NgayThang < DATE(mvarNgayThang) + INTERVAL 1 DAY
    ORDER BY OpenTime, ID LIMIT 1;
END //

-- The user's (ID) latest shift in the status.
DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_Load_ByStatus_USer //
CREATE PROCEDURE BS_DATA_TraceShift_Load_ByStatus_USer(IN mvarUserName INT, IN mvarStatus INT)
BEGIN
    SELECT ID, Parent, ShiftCode, NgayThang, UserName, UserNameLogin, OpenTime, CloseTime,
           Status, FlagType, CloseBy, GhiChu
    FROM BS_DATA_TraceShift WHERE UserName = mvarUserName AND Status = mvarStatus
    ORDER BY OpenTime DESC, ID DESC LIMIT 1;
END //

-- The same, on the day of mvarNgayThang.
DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_Load_ByStatus_USer_NgayThang //
CREATE PROCEDURE BS_DATA_TraceShift_Load_ByStatus_USer_NgayThang(IN mvarUserName INT,
    IN mvarStatus INT, IN mvarNgayThang DATETIME)
BEGIN
    SELECT ID, Parent, ShiftCode, NgayThang, UserName, UserNameLogin, OpenTime, CloseTime,
           Status, FlagType, CloseBy, GhiChu
    FROM BS_DATA_TraceShift WHERE UserName = mvarUserName AND Status = mvarStatus
      AND NgayThang >= DATE(mvarNgayThang) AND NgayThang < DATE(mvarNgayThang) + INTERVAL 1 DAY
    ORDER BY OpenTime DESC, ID DESC LIMIT 1;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_Insert //
CREATE PROCEDURE BS_DATA_TraceShift_Insert(INOUT mvarID INT, IN mvarParent INT,
    IN mvarShiftCode VARCHAR(5), IN mvarNgayThang DATETIME, IN mvarUserName INT,
    IN mvarUserNameLogin VARCHAR(30), IN mvarOpenTime DATETIME, IN mvarCloseTime DATETIME,
    IN mvarStatus INT, IN mvarFlagType INT, IN mvarCloseBy VARCHAR(30), IN mvarGhiChu VARCHAR(50))
BEGIN
    INSERT INTO BS_DATA_TraceShift (Parent, ShiftCode, NgayThang, UserName, UserNameLogin,
        OpenTime, CloseTime, Status, FlagType, CloseBy, GhiChu)
    VALUES (mvarParent, mvarShiftCode, mvarNgayThang, mvarUserName, mvarUserNameLogin,
        mvarOpenTime, mvarCloseTime, mvarStatus, mvarFlagType, mvarCloseBy, mvarGhiChu);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_Update //
CREATE PROCEDURE BS_DATA_TraceShift_Update(IN mvarID INT, IN mvarParent INT,
    IN mvarShiftCode VARCHAR(5), IN mvarNgayThang DATETIME, IN mvarUserName INT,
    IN mvarUserNameLogin VARCHAR(30), IN mvarOpenTime DATETIME, IN mvarCloseTime DATETIME,
    IN mvarStatus INT, IN mvarFlagType INT, IN mvarCloseBy VARCHAR(30), IN mvarGhiChu VARCHAR(50))
BEGIN
    UPDATE BS_DATA_TraceShift
    SET Parent = mvarParent, ShiftCode = mvarShiftCode, NgayThang = mvarNgayThang,
        UserName = mvarUserName, UserNameLogin = mvarUserNameLogin, OpenTime = mvarOpenTime,
        CloseTime = mvarCloseTime, Status = mvarStatus, FlagType = mvarFlagType,
        CloseBy = mvarCloseBy, GhiChu = mvarGhiChu
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_Delete //
CREATE PROCEDURE BS_DATA_TraceShift_Delete(IN mvarID INT)
BEGIN
    DELETE FROM BS_DATA_TraceShift WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_Delete_ByParent //
CREATE PROCEDURE BS_DATA_TraceShift_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM BS_DATA_TraceShift WHERE Parent = mvarParent;
END //

-- Closing by night: every shift still open is closed now by mvarCloseBy; one opened on an
-- earlier day ran over night and is marked FlagType 2 (kept on the day it began).
DROP PROCEDURE IF EXISTS BS_DATA_TraceShift_CLOSE_SHIFT //
CREATE PROCEDURE BS_DATA_TraceShift_CLOSE_SHIFT(IN mvarCloseBy VARCHAR(30))
BEGIN
    UPDATE BS_DATA_TraceShift
    SET Status = 1, CloseTime = NOW(), CloseBy = mvarCloseBy,
        FlagType = IF(NgayThang < CURDATE(), 2, FlagType)
    WHERE Status = 0;
END //

DELIMITER ;
