-- PRINOVO (security): users, groups, the rights catalogue, user/group rights, login times.
-- Procedures are <Table>_<Verb>; parameters are the client's names without '@'.
-- Load procedures return the columns in the order the readers take them by position.
-- Re-runnable.
SET NAMES utf8mb4;
CREATE DATABASE IF NOT EXISTS HotelSystem CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE HotelSystem;

-- ---------------------------------------------------------------------------------------------
-- Tables
-- ---------------------------------------------------------------------------------------------
-- Column order is the row layout read by position (0..11). GhiChu (9) is never read or written
-- by the code; it only keeps CapDo2 and FullName at positions 10 and 11. CapDo = 1 marks a user
-- deleted by BSNguoiDung.Delete (soft delete).
CREATE TABLE IF NOT EXISTS BS_DMUC_NguoiDung (
    ID INT NOT NULL AUTO_INCREMENT,
    UserName VARCHAR(255) NOT NULL DEFAULT '',
    Password VARCHAR(255) NOT NULL DEFAULT '',
    Description VARCHAR(255) NULL,
    Nhom INT NOT NULL DEFAULT 0,
    CapDo INT NOT NULL DEFAULT 0,
    OpenTime INT NOT NULL DEFAULT 0,
    CheckCode VARCHAR(255) NULL DEFAULT '0',
    JobTitle VARCHAR(255) NULL,
    GhiChu VARCHAR(255) NULL,
    CapDo2 INT NOT NULL DEFAULT 0,
    FullName VARCHAR(255) NULL,
    PRIMARY KEY (ID),
    KEY IX_NguoiDung_UserName (UserName),
    KEY IX_NguoiDung_Nhom (Nhom)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

CREATE TABLE IF NOT EXISTS BS_DMUC_Nhom (
    ID INT NOT NULL AUTO_INCREMENT,
    GroupName VARCHAR(255) NOT NULL DEFAULT '',
    Description VARCHAR(255) NULL,
    CapDo INT NOT NULL DEFAULT 0,
    GroupCode VARCHAR(255) NULL,
    PRIMARY KEY (ID),
    KEY IX_Nhom_GroupCode (GroupCode)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Rights catalogue, also read and written by BLData60.BLMaTenParent/BLColMaTenParent.
CREATE TABLE IF NOT EXISTS BS_DMUC_Quyen (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    Ma VARCHAR(255) NOT NULL DEFAULT '',
    Ten VARCHAR(255) NOT NULL DEFAULT '',
    GhiChu VARCHAR(255) NULL,
    PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Parent = user ID, Quyen = BS_DMUC_Quyen.ID
CREATE TABLE IF NOT EXISTS BS_DMUC_QuyenNguoiDung (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    Quyen INT NOT NULL DEFAULT 0,
    PRIMARY KEY (ID),
    KEY IX_QuyenNguoiDung_Parent (Parent)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Parent = group ID, Quyen = BS_DMUC_Quyen.ID
CREATE TABLE IF NOT EXISTS BS_DMUC_QuyenNhom (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    Quyen INT NOT NULL DEFAULT 0,
    PRIMARY KEY (ID),
    KEY IX_QuyenNhom_Parent (Parent)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- UserName = user ID; LogOut 1900-01-01 means the session did not end properly.
CREATE TABLE IF NOT EXISTS BS_DATA_ThoiGianTruyNhap (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    UserName INT NOT NULL DEFAULT 0,
    LogIn DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    LogOut DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    PRIMARY KEY (ID),
    KEY IX_ThoiGianTruyNhap_LogIn (LogIn)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

DELIMITER //

-- ---------------------------------------------------------------------------------------------
-- BS_DMUC_NguoiDung: 0 ID, 1 UserName, 2 Password, 3 Description, 4 Nhom, 5 CapDo, 6 OpenTime,
-- 7 CheckCode, 8 JobTitle, 9 GhiChu, 10 CapDo2, 11 FullName
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS BS_DMUC_NguoiDung_Load //
CREATE PROCEDURE BS_DMUC_NguoiDung_Load(IN mvarID INT)
BEGIN
    SELECT ID, UserName, Password, Description, Nhom, CapDo, OpenTime, CheckCode,
           JobTitle, GhiChu, CapDo2, FullName
    FROM BS_DMUC_NguoiDung WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_NguoiDung_Load_ByUserName //
CREATE PROCEDURE BS_DMUC_NguoiDung_Load_ByUserName(IN mvarUserName VARCHAR(255))
BEGIN
    SELECT ID, UserName, Password, Description, Nhom, CapDo, OpenTime, CheckCode,
           JobTitle, GhiChu, CapDo2, FullName
    FROM BS_DMUC_NguoiDung WHERE UserName = mvarUserName AND CapDo <> 1
    ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_NguoiDung_Load_All //
CREATE PROCEDURE BS_DMUC_NguoiDung_Load_All()
BEGIN
    SELECT ID, UserName, Password, Description, Nhom, CapDo, OpenTime, CheckCode,
           JobTitle, GhiChu, CapDo2, FullName
    FROM BS_DMUC_NguoiDung WHERE CapDo <> 1
    ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_NguoiDung_Load_ByNhom //
CREATE PROCEDURE BS_DMUC_NguoiDung_Load_ByNhom(IN mvarNhom INT)
BEGIN
    SELECT ID, UserName, Password, Description, Nhom, CapDo, OpenTime, CheckCode,
           JobTitle, GhiChu, CapDo2, FullName
    FROM BS_DMUC_NguoiDung WHERE Nhom = mvarNhom AND CapDo <> 1
    ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_NguoiDung_Insert //
CREATE PROCEDURE BS_DMUC_NguoiDung_Insert(INOUT mvarID INT, IN mvarPassword VARCHAR(255),
    IN mvarUserName VARCHAR(255), IN mvarDescription VARCHAR(255), IN mvarNhom INT,
    IN mvarCapDo INT, IN mvarOpenTime INT, IN mvarCheckCode VARCHAR(255), IN mvarCapDo2 INT,
    IN mvarFullName VARCHAR(255))
BEGIN
    INSERT INTO BS_DMUC_NguoiDung (UserName, Password, Description, Nhom, CapDo, OpenTime,
        CheckCode, CapDo2, FullName)
    VALUES (mvarUserName, mvarPassword, mvarDescription, mvarNhom, mvarCapDo, mvarOpenTime,
        mvarCheckCode, mvarCapDo2, mvarFullName);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS BS_DMUC_NguoiDung_Update //
CREATE PROCEDURE BS_DMUC_NguoiDung_Update(IN mvarID INT, IN mvarPassword VARCHAR(255),
    IN mvarUserName VARCHAR(255), IN mvarDescription VARCHAR(255), IN mvarNhom INT,
    IN mvarCapDo INT, IN mvarOpenTime INT, IN mvarCheckCode VARCHAR(255), IN mvarCapDo2 INT,
    IN mvarFullName VARCHAR(255))
BEGIN
    UPDATE BS_DMUC_NguoiDung
    SET UserName = mvarUserName, Password = mvarPassword, Description = mvarDescription,
        Nhom = mvarNhom, CapDo = mvarCapDo, OpenTime = mvarOpenTime, CheckCode = mvarCheckCode,
        CapDo2 = mvarCapDo2, FullName = mvarFullName
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_NguoiDung_Delete //
CREATE PROCEDURE BS_DMUC_NguoiDung_Delete(IN mvarID INT)
BEGIN
    DELETE FROM BS_DMUC_QuyenNguoiDung WHERE Parent = mvarID;
    DELETE FROM BS_DMUC_NguoiDung WHERE ID = mvarID;
END //

-- The code sends the user name here (BSNguoiDung.DeleteByParent).
DROP PROCEDURE IF EXISTS BS_DMUC_NguoiDung_Delete_ByParent //
CREATE PROCEDURE BS_DMUC_NguoiDung_Delete_ByParent(IN mvarUserName VARCHAR(255))
BEGIN
    DELETE FROM BS_DMUC_QuyenNguoiDung
    WHERE Parent IN (SELECT ID FROM BS_DMUC_NguoiDung WHERE UserName = mvarUserName);
    DELETE FROM BS_DMUC_NguoiDung WHERE UserName = mvarUserName;
END //

-- ---------------------------------------------------------------------------------------------
-- BS_DMUC_Nhom: 0 ID, 1 GroupName, 2 Description, 3 CapDo, 4 GroupCode
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS BS_DMUC_Nhom_Load //
CREATE PROCEDURE BS_DMUC_Nhom_Load(IN mvarID INT)
BEGIN
    SELECT ID, GroupName, Description, CapDo, GroupCode FROM BS_DMUC_Nhom WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_Nhom_Load_ByGroupCode //
CREATE PROCEDURE BS_DMUC_Nhom_Load_ByGroupCode(IN mvarGroupCode VARCHAR(255))
BEGIN
    SELECT ID, GroupName, Description, CapDo, GroupCode FROM BS_DMUC_Nhom
    WHERE GroupCode = mvarGroupCode ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_Nhom_Load_All //
CREATE PROCEDURE BS_DMUC_Nhom_Load_All()
BEGIN
    SELECT ID, GroupName, Description, CapDo, GroupCode FROM BS_DMUC_Nhom ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_Nhom_Insert //
CREATE PROCEDURE BS_DMUC_Nhom_Insert(INOUT mvarID INT, IN mvarGroupName VARCHAR(255),
    IN mvarDescription VARCHAR(255), IN mvarCapDo INT, IN mvarGroupCode VARCHAR(255))
BEGIN
    INSERT INTO BS_DMUC_Nhom (GroupName, Description, CapDo, GroupCode)
    VALUES (mvarGroupName, mvarDescription, mvarCapDo, mvarGroupCode);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS BS_DMUC_Nhom_Update //
CREATE PROCEDURE BS_DMUC_Nhom_Update(IN mvarID INT, IN mvarGroupName VARCHAR(255),
    IN mvarDescription VARCHAR(255), IN mvarCapDo INT, IN mvarGroupCode VARCHAR(255))
BEGIN
    UPDATE BS_DMUC_Nhom
    SET GroupName = mvarGroupName, Description = mvarDescription, CapDo = mvarCapDo,
        GroupCode = mvarGroupCode
    WHERE ID = mvarID;
END //

-- The delete confirmation (BSSubFunction.DeleteGroup) says the group's users go with it.
DROP PROCEDURE IF EXISTS BS_DMUC_Nhom_Delete //
CREATE PROCEDURE BS_DMUC_Nhom_Delete(IN mvarID INT)
BEGIN
    DELETE FROM BS_DMUC_QuyenNguoiDung
    WHERE Parent IN (SELECT ID FROM BS_DMUC_NguoiDung WHERE Nhom = mvarID);
    DELETE FROM BS_DMUC_NguoiDung WHERE Nhom = mvarID;
    DELETE FROM BS_DMUC_QuyenNhom WHERE Parent = mvarID;
    DELETE FROM BS_DMUC_Nhom WHERE ID = mvarID;
END //

-- ---------------------------------------------------------------------------------------------
-- BS_DMUC_Quyen (BLData60 BLMaTenParent/BLColMaTenParent, read by name): ID, Parent, Ma, Ten, GhiChu
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS BS_DMUC_Quyen_Load //
CREATE PROCEDURE BS_DMUC_Quyen_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, Ma, Ten, GhiChu FROM BS_DMUC_Quyen WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_Quyen_Load_All //
CREATE PROCEDURE BS_DMUC_Quyen_Load_All()
BEGIN
    SELECT ID, Parent, Ma, Ten, GhiChu FROM BS_DMUC_Quyen ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_Quyen_Insert //
CREATE PROCEDURE BS_DMUC_Quyen_Insert(INOUT mvarID INT, IN mvarParent INT,
    IN mvarMa VARCHAR(255), IN mvarTen VARCHAR(255), IN mvarGhiChu VARCHAR(255))
BEGIN
    INSERT INTO BS_DMUC_Quyen (Parent, Ma, Ten, GhiChu)
    VALUES (mvarParent, mvarMa, mvarTen, mvarGhiChu);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS BS_DMUC_Quyen_Update //
CREATE PROCEDURE BS_DMUC_Quyen_Update(IN mvarID INT, IN mvarParent INT,
    IN mvarMa VARCHAR(255), IN mvarTen VARCHAR(255), IN mvarGhiChu VARCHAR(255))
BEGIN
    UPDATE BS_DMUC_Quyen
    SET Parent = mvarParent, Ma = mvarMa, Ten = mvarTen, GhiChu = mvarGhiChu
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_Quyen_Delete //
CREATE PROCEDURE BS_DMUC_Quyen_Delete(IN mvarID INT)
BEGIN
    DELETE FROM BS_DMUC_QuyenNguoiDung WHERE Quyen = mvarID;
    DELETE FROM BS_DMUC_QuyenNhom WHERE Quyen = mvarID;
    DELETE FROM BS_DMUC_Quyen WHERE ID = mvarID;
END //

-- ---------------------------------------------------------------------------------------------
-- BS_DMUC_QuyenNguoiDung: 0 ID, 1 Parent (user), 2 Quyen
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNguoiDung_Load //
CREATE PROCEDURE BS_DMUC_QuyenNguoiDung_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, Quyen FROM BS_DMUC_QuyenNguoiDung WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNguoiDung_Load_All //
CREATE PROCEDURE BS_DMUC_QuyenNguoiDung_Load_All()
BEGIN
    SELECT ID, Parent, Quyen FROM BS_DMUC_QuyenNguoiDung ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNguoiDung_Load_ByParent //
CREATE PROCEDURE BS_DMUC_QuyenNguoiDung_Load_ByParent(IN mvarParent INT)
BEGIN
    SELECT ID, Parent, Quyen FROM BS_DMUC_QuyenNguoiDung WHERE Parent = mvarParent ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNguoiDung_Insert //
CREATE PROCEDURE BS_DMUC_QuyenNguoiDung_Insert(INOUT mvarID INT, IN mvarParent INT, IN mvarQuyen INT)
BEGIN
    INSERT INTO BS_DMUC_QuyenNguoiDung (Parent, Quyen) VALUES (mvarParent, mvarQuyen);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNguoiDung_Update //
CREATE PROCEDURE BS_DMUC_QuyenNguoiDung_Update(IN mvarID INT, IN mvarParent INT, IN mvarQuyen INT)
BEGIN
    UPDATE BS_DMUC_QuyenNguoiDung SET Parent = mvarParent, Quyen = mvarQuyen WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNguoiDung_Delete //
CREATE PROCEDURE BS_DMUC_QuyenNguoiDung_Delete(IN mvarID INT)
BEGIN
    DELETE FROM BS_DMUC_QuyenNguoiDung WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNguoiDung_Delete_ByParent //
CREATE PROCEDURE BS_DMUC_QuyenNguoiDung_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM BS_DMUC_QuyenNguoiDung WHERE Parent = mvarParent;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNguoiDung_Delete_ByParentQuyen //
CREATE PROCEDURE BS_DMUC_QuyenNguoiDung_Delete_ByParentQuyen(IN mvarParent INT, IN mvarQuyen INT)
BEGIN
    DELETE FROM BS_DMUC_QuyenNguoiDung WHERE Parent = mvarParent AND Quyen = mvarQuyen;
END //

-- ---------------------------------------------------------------------------------------------
-- BS_DMUC_QuyenNhom: 0 ID, 1 Parent (group), 2 Quyen
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNhom_Load //
CREATE PROCEDURE BS_DMUC_QuyenNhom_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, Quyen FROM BS_DMUC_QuyenNhom WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNhom_Load_All //
CREATE PROCEDURE BS_DMUC_QuyenNhom_Load_All()
BEGIN
    SELECT ID, Parent, Quyen FROM BS_DMUC_QuyenNhom ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNhom_Load_ByParent //
CREATE PROCEDURE BS_DMUC_QuyenNhom_Load_ByParent(IN mvarParent INT)
BEGIN
    SELECT ID, Parent, Quyen FROM BS_DMUC_QuyenNhom WHERE Parent = mvarParent ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNhom_Insert //
CREATE PROCEDURE BS_DMUC_QuyenNhom_Insert(INOUT mvarID INT, IN mvarParent INT, IN mvarQuyen INT)
BEGIN
    INSERT INTO BS_DMUC_QuyenNhom (Parent, Quyen) VALUES (mvarParent, mvarQuyen);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNhom_Update //
CREATE PROCEDURE BS_DMUC_QuyenNhom_Update(IN mvarID INT, IN mvarParent INT, IN mvarQuyen INT)
BEGIN
    UPDATE BS_DMUC_QuyenNhom SET Parent = mvarParent, Quyen = mvarQuyen WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNhom_Delete //
CREATE PROCEDURE BS_DMUC_QuyenNhom_Delete(IN mvarID INT)
BEGIN
    DELETE FROM BS_DMUC_QuyenNhom WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNhom_Delete_ByParent //
CREATE PROCEDURE BS_DMUC_QuyenNhom_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM BS_DMUC_QuyenNhom WHERE Parent = mvarParent;
END //

DROP PROCEDURE IF EXISTS BS_DMUC_QuyenNhom_Delete_ByParentQuyen //
CREATE PROCEDURE BS_DMUC_QuyenNhom_Delete_ByParentQuyen(IN mvarParent INT, IN mvarQuyen INT)
BEGIN
    DELETE FROM BS_DMUC_QuyenNhom WHERE Parent = mvarParent AND Quyen = mvarQuyen;
END //

-- ---------------------------------------------------------------------------------------------
-- BS_DATA_ThoiGianTruyNhap: 0 ID, 1 Parent, 2 UserName (user ID), 3 LogIn, 4 LogOut
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS BS_DATA_ThoiGianTruyNhap_Load //
CREATE PROCEDURE BS_DATA_ThoiGianTruyNhap_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, UserName, LogIn, LogOut FROM BS_DATA_ThoiGianTruyNhap WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_ThoiGianTruyNhap_Load_All //
CREATE PROCEDURE BS_DATA_ThoiGianTruyNhap_Load_All()
BEGIN
    SELECT ID, Parent, UserName, LogIn, LogOut FROM BS_DATA_ThoiGianTruyNhap ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_ThoiGianTruyNhap_Load_ByParent //
CREATE PROCEDURE BS_DATA_ThoiGianTruyNhap_Load_ByParent(IN mvarParent INT)
BEGIN
    SELECT ID, Parent, UserName, LogIn, LogOut FROM BS_DATA_ThoiGianTruyNhap
    WHERE Parent = mvarParent ORDER BY ID;
END //

-- Logins whose day falls from mvarNgayDau to mvarNgayCuoi, both days included.
DROP PROCEDURE IF EXISTS BS_DATA_ThoiGianTruyNhap_Load_ByLogIn //
CREATE PROCEDURE BS_DATA_ThoiGianTruyNhap_Load_ByLogIn(IN mvarNgayDau DATETIME, IN mvarNgayCuoi DATETIME)
BEGIN
    SELECT ID, Parent, UserName, LogIn, LogOut FROM BS_DATA_ThoiGianTruyNhap
    WHERE LogIn >= DATE(mvarNgayDau) AND LogIn < DATE(mvarNgayCuoi) + INTERVAL 1 DAY
    ORDER BY LogIn, ID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_ThoiGianTruyNhap_Insert //
CREATE PROCEDURE BS_DATA_ThoiGianTruyNhap_Insert(INOUT mvarID INT, IN mvarParent INT,
    IN mvarUserName INT, IN mvarLogIn DATETIME, IN mvarLogOut DATETIME)
BEGIN
    INSERT INTO BS_DATA_ThoiGianTruyNhap (Parent, UserName, LogIn, LogOut)
    VALUES (mvarParent, mvarUserName, mvarLogIn, mvarLogOut);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS BS_DATA_ThoiGianTruyNhap_Update //
CREATE PROCEDURE BS_DATA_ThoiGianTruyNhap_Update(IN mvarID INT, IN mvarParent INT,
    IN mvarUserName INT, IN mvarLogIn DATETIME, IN mvarLogOut DATETIME)
BEGIN
    UPDATE BS_DATA_ThoiGianTruyNhap
    SET Parent = mvarParent, UserName = mvarUserName, LogIn = mvarLogIn, LogOut = mvarLogOut
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_ThoiGianTruyNhap_Delete //
CREATE PROCEDURE BS_DATA_ThoiGianTruyNhap_Delete(IN mvarID INT)
BEGIN
    DELETE FROM BS_DATA_ThoiGianTruyNhap WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BS_DATA_ThoiGianTruyNhap_Delete_ByParent //
CREATE PROCEDURE BS_DATA_ThoiGianTruyNhap_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM BS_DATA_ThoiGianTruyNhap WHERE Parent = mvarParent;
END //

DELIMITER ;

-- ---------------------------------------------------------------------------------------------
-- Seed rows: the rights catalogue, the administrators' group and the administrator `admin`
-- (password `admin`: the Password column holds BSSymmCrypto.EncryptingMd5's hash of it under
-- BSNguoiDung's key pair). Every right is given to the group and to the user.
-- ---------------------------------------------------------------------------------------------
INSERT IGNORE INTO BS_DMUC_Quyen (ID, Parent, Ma, Ten, GhiChu) VALUES
    (1, 0, 'NGUOIDUNG', 'Quản lý người dùng', 'Tạo, sửa, xoá người dùng'),
    (2, 0, 'NHOM', 'Quản lý nhóm người dùng', 'Tạo, sửa, xoá nhóm'),
    (3, 0, 'PHANQUYEN', 'Phân quyền', 'Phân quyền cho người dùng và nhóm'),
    (4, 0, 'TRUYNHAP', 'Xem thời gian truy nhập', 'Danh sách đăng nhập, đăng xuất'),
    (5, 0, 'THEODOI', 'Xem nhật ký thao tác', 'Theo dõi hoạt động'),
    (6, 0, 'HETHONG', 'Cấu hình hệ thống', 'Tuỳ chọn hệ thống');

INSERT IGNORE INTO BS_DMUC_Nhom (ID, GroupName, Description, CapDo, GroupCode) VALUES
    (1, 'Quản trị', 'Nhóm quản trị hệ thống', 0, 'ADMIN');

INSERT IGNORE INTO BS_DMUC_NguoiDung (ID, UserName, Password, Description, Nhom, CapDo,
    OpenTime, CheckCode, JobTitle, GhiChu, CapDo2, FullName) VALUES
    (1, 'admin', 'QiX4ml9YkSzuzAITycYUfw==', 'Quản trị hệ thống', 1, 0, 0, '0', NULL, NULL, 0,
     'Administrator');

INSERT IGNORE INTO BS_DMUC_QuyenNhom (ID, Parent, Quyen) VALUES
    (1, 1, 1), (2, 1, 2), (3, 1, 3), (4, 1, 4), (5, 1, 5), (6, 1, 6);

INSERT IGNORE INTO BS_DMUC_QuyenNguoiDung (ID, Parent, Quyen) VALUES
    (1, 1, 1), (2, 1, 2), (3, 1, 3), (4, 1, 4), (5, 1, 5), (6, 1, 6);
