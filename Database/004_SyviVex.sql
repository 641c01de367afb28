-- SyviVex (hotel settings): system options, exchange rates and currencies, deduction accounts,
-- per-guest and company/agent discounts. Not the key-card log (DATA_FOLogKeyCard).
-- Procedures are <Table>_<Verb>; parameters are the client's names without '@'.
-- Load procedures return the columns in the order the readers take them by position.
-- Re-runnable.
SET NAMES utf8mb4;
CREATE DATABASE IF NOT EXISTS HotelSystem CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE HotelSystem;

-- ---------------------------------------------------------------------------------------------
-- Tables
-- ---------------------------------------------------------------------------------------------
-- System options: one row per SOLVIZASystemConstDefine.SystemOptions member, ID = its value.
CREATE TABLE IF NOT EXISTS DMUC_CHTuyChon (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    Ma VARCHAR(255) NOT NULL DEFAULT '',
    Ten VARCHAR(255) NOT NULL DEFAULT '',
    GiaTri VARCHAR(255) NULL,
    GhiChu VARCHAR(255) NULL,
    PRIMARY KEY (ID),
    KEY IX_TuyChon_Ma (Ma)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Currencies (BLData60.BLIndex reads ID, Ten by name).
CREATE TABLE IF NOT EXISTS DMUC_CHDonViTienTe (
    ID INT NOT NULL AUTO_INCREMENT,
    Ma VARCHAR(255) NOT NULL DEFAULT '',
    Ten VARCHAR(255) NOT NULL DEFAULT '',
    PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Exchange rates: 1 Currency1 = GiaTri Currency2 on NgayThang.
CREATE TABLE IF NOT EXISTS DATA_CHTheoDoiTyGia (
    ID INT NOT NULL AUTO_INCREMENT,
    NgayThang DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    Currency1 INT NOT NULL DEFAULT 0,
    Currency2 INT NOT NULL DEFAULT 0,
    GiaTri DOUBLE NOT NULL DEFAULT 0,
    NguonGoc VARCHAR(255) NULL,
    PRIMARY KEY (ID),
    KEY IX_TheoDoiTyGia_Cap (Currency1, Currency2, NgayThang)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Deduction accounts; FlagType = BLHAccTaiKhoanGiamTru.TypeFlagType, NguoiDung = BS_DMUC_NguoiDung.ID.
CREATE TABLE IF NOT EXISTS DMUC_TaiKhoanGiamTru (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    ParentOwners INT NOT NULL DEFAULT 0,
    FlagType INT NOT NULL DEFAULT 0,
    Ma VARCHAR(255) NOT NULL DEFAULT '',
    Ten VARCHAR(255) NOT NULL DEFAULT '',
    GhiChu VARCHAR(255) NULL,
    Status INT NOT NULL DEFAULT 0,
    NguoiDung INT NOT NULL DEFAULT 0,
    CapDo INT NOT NULL DEFAULT 0,
    TGTN DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    PRIMARY KEY (ID),
    KEY IX_TaiKhoanGiamTru_Ma (Ma)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Per-guest discounts; Guest = DATA_FOGuest.ID.
CREATE TABLE IF NOT EXISTS DATA_CHDiscountGuest (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    Guest INT NOT NULL DEFAULT 0,
    NgayThang DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    DiscountFB DOUBLE NOT NULL DEFAULT 0,
    DiscountRoom DOUBLE NOT NULL DEFAULT 0,
    DiscountMiniBar DOUBLE NOT NULL DEFAULT 0,
    DiscountLaundry DOUBLE NOT NULL DEFAULT 0,
    DiscountOtherSerices DOUBLE NOT NULL DEFAULT 0,
    NguoiDung INT NOT NULL DEFAULT 0,
    CapDo INT NOT NULL DEFAULT 0,
    TGTN DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    FlagType INT NOT NULL DEFAULT 0,
    Status INT NOT NULL DEFAULT 0,
    GhiChu VARCHAR(255) NULL,
    PRIMARY KEY (ID),
    KEY IX_DiscountGuest_Guest (Guest),
    KEY IX_DiscountGuest_Parent (Parent)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Company/agent discounts by length of stay (DayFrom..DayTo nights); ComAgent = DMUC_CHKhachHang.ID,
-- FlagType = BLHDiscountComAgent.TypeFlagType (the customer kind: 4 walk-in, 5 agent, 6 company, 7 other).
CREATE TABLE IF NOT EXISTS DATA_CHDiscountComAgent (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    ComAgent INT NOT NULL DEFAULT 0,
    NgayThang DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    DiscountFB DOUBLE NOT NULL DEFAULT 0,
    DiscountRoom DOUBLE NOT NULL DEFAULT 0,
    DiscountMiniBar DOUBLE NOT NULL DEFAULT 0,
    DiscountLaundry DOUBLE NOT NULL DEFAULT 0,
    DiscountOtherSerices DOUBLE NOT NULL DEFAULT 0,
    NguoiDung INT NOT NULL DEFAULT 0,
    CapDo INT NOT NULL DEFAULT 0,
    TGTN DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    FlagType INT NOT NULL DEFAULT 0,
    Status INT NOT NULL DEFAULT 0,
    GhiChu VARCHAR(255) NULL,
    DayFrom INT NOT NULL DEFAULT 0,
    DayTo INT NOT NULL DEFAULT 0,
    PRIMARY KEY (ID),
    KEY IX_DiscountComAgent_ComAgent (ComAgent, DayFrom, DayTo)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

DELIMITER //

-- ---------------------------------------------------------------------------------------------
-- DMUC_CHTuyChon: ID, Parent, Ma, Ten, GiaTri, GhiChu
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS DMUC_CHTuyChon_Load //
CREATE PROCEDURE DMUC_CHTuyChon_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, Ma, Ten, GiaTri, GhiChu FROM DMUC_CHTuyChon WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHTuyChon_Load_ByMa //
CREATE PROCEDURE DMUC_CHTuyChon_Load_ByMa(IN mvarMa VARCHAR(255))
BEGIN
    SELECT ID, Parent, Ma, Ten, GiaTri, GhiChu FROM DMUC_CHTuyChon WHERE Ma = mvarMa
    ORDER BY ID LIMIT 1;
END //

DROP PROCEDURE IF EXISTS DMUC_CHTuyChon_Insert //
CREATE PROCEDURE DMUC_CHTuyChon_Insert(INOUT mvarID INT, IN mvarParent INT, IN mvarMa VARCHAR(255),
    IN mvarTen VARCHAR(255), IN mvarGiaTri VARCHAR(255), IN mvarGhiChu VARCHAR(255))
BEGIN
    INSERT INTO DMUC_CHTuyChon (Parent, Ma, Ten, GiaTri, GhiChu)
    VALUES (IFNULL(mvarParent, 0), IFNULL(mvarMa, ''), IFNULL(mvarTen, ''), mvarGiaTri, mvarGhiChu);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS DMUC_CHTuyChon_Update //
CREATE PROCEDURE DMUC_CHTuyChon_Update(IN mvarID INT, IN mvarParent INT, IN mvarMa VARCHAR(255),
    IN mvarTen VARCHAR(255), IN mvarGiaTri VARCHAR(255), IN mvarGhiChu VARCHAR(255))
BEGIN
    UPDATE DMUC_CHTuyChon SET Parent = IFNULL(mvarParent, 0), Ma = IFNULL(mvarMa, ''),
        Ten = IFNULL(mvarTen, ''), GiaTri = mvarGiaTri, GhiChu = mvarGhiChu
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHTuyChon_Delete //
CREATE PROCEDURE DMUC_CHTuyChon_Delete(IN mvarID INT)
BEGIN
    DELETE FROM DMUC_CHTuyChon WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHTuyChon_Delete_ByParent //
CREATE PROCEDURE DMUC_CHTuyChon_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM DMUC_CHTuyChon WHERE Parent = mvarParent;
END //

-- ---------------------------------------------------------------------------------------------
-- DMUC_CHDonViTienTe (BLIndex: ID, Ten by name)
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS DMUC_CHDonViTienTe_Load //
CREATE PROCEDURE DMUC_CHDonViTienTe_Load(IN mvarID INT)
BEGIN
    SELECT ID, Ten, Ma FROM DMUC_CHDonViTienTe WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHDonViTienTe_Load_All //
CREATE PROCEDURE DMUC_CHDonViTienTe_Load_All()
BEGIN
    SELECT ID, Ten, Ma FROM DMUC_CHDonViTienTe ORDER BY ID;
END //

-- ---------------------------------------------------------------------------------------------
-- DATA_CHTheoDoiTyGia: ID, NgayThang, Currency1, Currency2, GiaTri, NguonGoc
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS DATA_CHTheoDoiTyGia_Load //
CREATE PROCEDURE DATA_CHTheoDoiTyGia_Load(IN mvarID INT)
BEGIN
    SELECT ID, NgayThang, Currency1, Currency2, GiaTri, NguonGoc FROM DATA_CHTheoDoiTyGia
    WHERE ID = mvarID;
END //

-- The latest rate of the pair up to today: the day's own rate, else the nearest past one.
DROP PROCEDURE IF EXISTS DATA_CHTheoDoiTyGia_LoadLast //
CREATE PROCEDURE DATA_CHTheoDoiTyGia_LoadLast(IN mvarCurrency1 INT, IN mvarCurrency2 INT)
BEGIN
    SELECT ID, NgayThang, Currency1, Currency2, GiaTri, NguonGoc FROM DATA_CHTheoDoiTyGia
    WHERE Currency1 = mvarCurrency1 AND Currency2 = mvarCurrency2
      AND NgayThang < CURDATE() + INTERVAL 1 DAY
    ORDER BY NgayThang DESC, ID DESC LIMIT 1;
END //

-- SOLVIZASubFunctions.GetLastesExchangeRate: the value of 1 Currency1 in Currency2 by the latest
-- rate up to today, taken from the pair as entered or, inverted, from the reverse pair.
DROP PROCEDURE IF EXISTS DATA_CHTheoDoiTyGia_LoadLastes //
CREATE PROCEDURE DATA_CHTheoDoiTyGia_LoadLastes(IN mvarCurrency1 INT, IN mvarCurrency2 INT)
BEGIN
    SELECT CASE WHEN Currency1 = mvarCurrency1 THEN GiaTri ELSE 1 / GiaTri END AS GiaTri
    FROM DATA_CHTheoDoiTyGia
    WHERE ((Currency1 = mvarCurrency1 AND Currency2 = mvarCurrency2)
        OR (Currency1 = mvarCurrency2 AND Currency2 = mvarCurrency1 AND GiaTri <> 0))
      AND NgayThang < CURDATE() + INTERVAL 1 DAY
    ORDER BY NgayThang DESC, ID DESC LIMIT 1;
END //

DROP PROCEDURE IF EXISTS DATA_CHTheoDoiTyGia_Load_All //
CREATE PROCEDURE DATA_CHTheoDoiTyGia_Load_All()
BEGIN
    SELECT ID, NgayThang, Currency1, Currency2, GiaTri, NguonGoc FROM DATA_CHTheoDoiTyGia
    ORDER BY NgayThang, ID;
END //

DROP PROCEDURE IF EXISTS DATA_CHTheoDoiTyGia_Load_ByNgayThang //
CREATE PROCEDURE DATA_CHTheoDoiTyGia_Load_ByNgayThang(IN mvarNgayDau DATETIME, IN mvarNgayCuoi DATETIME)
BEGIN
    SELECT ID, NgayThang, Currency1, Currency2, GiaTri, NguonGoc FROM DATA_CHTheoDoiTyGia
    WHERE NgayThang >= DATE(mvarNgayDau) AND NgayThang < DATE(mvarNgayCuoi) + INTERVAL 1 DAY
    ORDER BY NgayThang, ID;
END //

DROP PROCEDURE IF EXISTS DATA_CHTheoDoiTyGia_Insert //
CREATE PROCEDURE DATA_CHTheoDoiTyGia_Insert(INOUT mvarID INT, IN mvarNgayThang DATETIME,
    IN mvarCurrency1 INT, IN mvarCurrency2 INT, IN mvarGiaTri DOUBLE, IN mvarNguonGoc VARCHAR(255))
BEGIN
    INSERT INTO DATA_CHTheoDoiTyGia (NgayThang, Currency1, Currency2, GiaTri, NguonGoc)
    VALUES (mvarNgayThang, IFNULL(mvarCurrency1, 0), IFNULL(mvarCurrency2, 0), IFNULL(mvarGiaTri, 0),
        mvarNguonGoc);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS DATA_CHTheoDoiTyGia_Update //
CREATE PROCEDURE DATA_CHTheoDoiTyGia_Update(IN mvarID INT, IN mvarNgayThang DATETIME,
    IN mvarCurrency1 INT, IN mvarCurrency2 INT, IN mvarGiaTri DOUBLE, IN mvarNguonGoc VARCHAR(255))
BEGIN
    UPDATE DATA_CHTheoDoiTyGia SET NgayThang = mvarNgayThang, Currency1 = IFNULL(mvarCurrency1, 0),
        Currency2 = IFNULL(mvarCurrency2, 0), GiaTri = IFNULL(mvarGiaTri, 0), NguonGoc = mvarNguonGoc
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_CHTheoDoiTyGia_Delete //
CREATE PROCEDURE DATA_CHTheoDoiTyGia_Delete(IN mvarID INT)
BEGIN
    DELETE FROM DATA_CHTheoDoiTyGia WHERE ID = mvarID;
END //

-- BLTheoDoiTyGia.DeleteByParent sends the date: every rate of that day.
DROP PROCEDURE IF EXISTS DATA_CHTheoDoiTyGia_Delete_ByParent //
CREATE PROCEDURE DATA_CHTheoDoiTyGia_Delete_ByParent(IN mvarNgayThang DATETIME)
BEGIN
    DELETE FROM DATA_CHTheoDoiTyGia
    WHERE NgayThang >= DATE(mvarNgayThang) AND NgayThang < DATE(mvarNgayThang) + INTERVAL 1 DAY;
END //

-- ---------------------------------------------------------------------------------------------
-- DMUC_TaiKhoanGiamTru: ID, Parent, ParentOwners, FlagType, Ma, Ten, GhiChu, Status, NguoiDung,
-- CapDo, TGTN
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS DMUC_TaiKhoanGiamTru_Load //
CREATE PROCEDURE DMUC_TaiKhoanGiamTru_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, ParentOwners, FlagType, Ma, Ten, GhiChu, Status, NguoiDung, CapDo, TGTN
    FROM DMUC_TaiKhoanGiamTru WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_TaiKhoanGiamTru_Load_ByMa //
CREATE PROCEDURE DMUC_TaiKhoanGiamTru_Load_ByMa(IN mvarMa VARCHAR(255))
BEGIN
    SELECT ID, Parent, ParentOwners, FlagType, Ma, Ten, GhiChu, Status, NguoiDung, CapDo, TGTN
    FROM DMUC_TaiKhoanGiamTru WHERE Ma = mvarMa ORDER BY ID LIMIT 1;
END //

DROP PROCEDURE IF EXISTS DMUC_TaiKhoanGiamTru_Insert //
CREATE PROCEDURE DMUC_TaiKhoanGiamTru_Insert(INOUT mvarID INT, IN mvarParent INT,
    IN mvarParentOwners INT, IN mvarFlagType INT, IN mvarMa VARCHAR(255), IN mvarTen VARCHAR(255),
    IN mvarGhiChu VARCHAR(255), IN mvarStatus INT, IN mvarNguoiDung INT, IN mvarCapDo INT,
    IN mvarTGTN DATETIME)
BEGIN
    INSERT INTO DMUC_TaiKhoanGiamTru (Parent, ParentOwners, FlagType, Ma, Ten, GhiChu, Status,
        NguoiDung, CapDo, TGTN)
    VALUES (IFNULL(mvarParent, 0), IFNULL(mvarParentOwners, 0), IFNULL(mvarFlagType, 0),
        IFNULL(mvarMa, ''), IFNULL(mvarTen, ''), mvarGhiChu, IFNULL(mvarStatus, 0),
        IFNULL(mvarNguoiDung, 0), IFNULL(mvarCapDo, 0), IFNULL(mvarTGTN, NOW()));
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS DMUC_TaiKhoanGiamTru_Update //
CREATE PROCEDURE DMUC_TaiKhoanGiamTru_Update(IN mvarID INT, IN mvarParent INT,
    IN mvarParentOwners INT, IN mvarFlagType INT, IN mvarMa VARCHAR(255), IN mvarTen VARCHAR(255),
    IN mvarGhiChu VARCHAR(255), IN mvarStatus INT, IN mvarNguoiDung INT, IN mvarCapDo INT,
    IN mvarTGTN DATETIME)
BEGIN
    UPDATE DMUC_TaiKhoanGiamTru SET Parent = IFNULL(mvarParent, 0),
        ParentOwners = IFNULL(mvarParentOwners, 0), FlagType = IFNULL(mvarFlagType, 0),
        Ma = IFNULL(mvarMa, ''), Ten = IFNULL(mvarTen, ''), GhiChu = mvarGhiChu,
        Status = IFNULL(mvarStatus, 0), NguoiDung = IFNULL(mvarNguoiDung, 0),
        CapDo = IFNULL(mvarCapDo, 0), TGTN = IFNULL(mvarTGTN, TGTN)
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_TaiKhoanGiamTru_Delete //
CREATE PROCEDURE DMUC_TaiKhoanGiamTru_Delete(IN mvarID INT)
BEGIN
    DELETE FROM DMUC_TaiKhoanGiamTru WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_TaiKhoanGiamTru_Delete_ByParent //
CREATE PROCEDURE DMUC_TaiKhoanGiamTru_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM DMUC_TaiKhoanGiamTru WHERE Parent = mvarParent;
END //

-- ---------------------------------------------------------------------------------------------
-- DATA_CHDiscountGuest: ID, Parent, Guest, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar,
-- DiscountLaundry, DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS DATA_CHDiscountGuest_Load //
CREATE PROCEDURE DATA_CHDiscountGuest_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, Guest, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar, DiscountLaundry,
           DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu
    FROM DATA_CHDiscountGuest WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountGuest_Load_All //
CREATE PROCEDURE DATA_CHDiscountGuest_Load_All()
BEGIN
    SELECT ID, Parent, Guest, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar, DiscountLaundry,
           DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu
    FROM DATA_CHDiscountGuest ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountGuest_Load_ByParent //
CREATE PROCEDURE DATA_CHDiscountGuest_Load_ByParent(IN mvarParent INT)
BEGIN
    SELECT ID, Parent, Guest, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar, DiscountLaundry,
           DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu
    FROM DATA_CHDiscountGuest WHERE Parent = mvarParent ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountGuest_Load_ByNgayThang //
CREATE PROCEDURE DATA_CHDiscountGuest_Load_ByNgayThang(IN mvarNgayDau DATETIME, IN mvarNgayCuoi DATETIME)
BEGIN
    SELECT ID, Parent, Guest, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar, DiscountLaundry,
           DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu
    FROM DATA_CHDiscountGuest
    WHERE NgayThang >= DATE(mvarNgayDau) AND NgayThang < DATE(mvarNgayCuoi) + INTERVAL 1 DAY
    ORDER BY NgayThang, ID;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountGuest_Insert //
CREATE PROCEDURE DATA_CHDiscountGuest_Insert(INOUT mvarID INT, IN mvarParent INT, IN mvarGuest INT,
    IN mvarNgayThang DATETIME, IN mvarDiscountFB DOUBLE, IN mvarDiscountRoom DOUBLE,
    IN mvarDiscountMiniBar DOUBLE, IN mvarDiscountLaundry DOUBLE, IN mvarDiscountOtherSerices DOUBLE,
    IN mvarNguoiDung INT, IN mvarCapDo INT, IN mvarTGTN DATETIME, IN mvarFlagType INT,
    IN mvarStatus INT, IN mvarGhiChu VARCHAR(255))
BEGIN
    INSERT INTO DATA_CHDiscountGuest (Parent, Guest, NgayThang, DiscountFB, DiscountRoom,
        DiscountMiniBar, DiscountLaundry, DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType,
        Status, GhiChu)
    VALUES (IFNULL(mvarParent, 0), IFNULL(mvarGuest, 0), mvarNgayThang, IFNULL(mvarDiscountFB, 0),
        IFNULL(mvarDiscountRoom, 0), IFNULL(mvarDiscountMiniBar, 0), IFNULL(mvarDiscountLaundry, 0),
        IFNULL(mvarDiscountOtherSerices, 0), IFNULL(mvarNguoiDung, 0), IFNULL(mvarCapDo, 0),
        IFNULL(mvarTGTN, NOW()), IFNULL(mvarFlagType, 0), IFNULL(mvarStatus, 0), mvarGhiChu);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountGuest_Update //
CREATE PROCEDURE DATA_CHDiscountGuest_Update(IN mvarID INT, IN mvarParent INT, IN mvarGuest INT,
    IN mvarNgayThang DATETIME, IN mvarDiscountFB DOUBLE, IN mvarDiscountRoom DOUBLE,
    IN mvarDiscountMiniBar DOUBLE, IN mvarDiscountLaundry DOUBLE, IN mvarDiscountOtherSerices DOUBLE,
    IN mvarNguoiDung INT, IN mvarCapDo INT, IN mvarTGTN DATETIME, IN mvarFlagType INT,
    IN mvarStatus INT, IN mvarGhiChu VARCHAR(255))
BEGIN
    UPDATE DATA_CHDiscountGuest SET Parent = IFNULL(mvarParent, 0), Guest = IFNULL(mvarGuest, 0),
        NgayThang = mvarNgayThang, DiscountFB = IFNULL(mvarDiscountFB, 0),
        DiscountRoom = IFNULL(mvarDiscountRoom, 0), DiscountMiniBar = IFNULL(mvarDiscountMiniBar, 0),
        DiscountLaundry = IFNULL(mvarDiscountLaundry, 0),
        DiscountOtherSerices = IFNULL(mvarDiscountOtherSerices, 0),
        NguoiDung = IFNULL(mvarNguoiDung, 0), CapDo = IFNULL(mvarCapDo, 0),
        TGTN = IFNULL(mvarTGTN, TGTN), FlagType = IFNULL(mvarFlagType, 0),
        Status = IFNULL(mvarStatus, 0), GhiChu = mvarGhiChu
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountGuest_Delete //
CREATE PROCEDURE DATA_CHDiscountGuest_Delete(IN mvarID INT)
BEGIN
    DELETE FROM DATA_CHDiscountGuest WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountGuest_Delete_ByParent //
CREATE PROCEDURE DATA_CHDiscountGuest_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM DATA_CHDiscountGuest WHERE Parent = mvarParent;
END //

-- ---------------------------------------------------------------------------------------------
-- DATA_CHDiscountComAgent: the columns of DATA_CHDiscountGuest with ComAgent in place of Guest,
-- then DayFrom, DayTo. "Last" = the latest by NgayThang (then ID); "TrongKhoang" = the range
-- DayFrom..DayTo holds the given number of days.
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_Load //
CREATE PROCEDURE DATA_CHDiscountComAgent_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, ComAgent, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar,
           DiscountLaundry, DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu,
           DayFrom, DayTo
    FROM DATA_CHDiscountComAgent WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_Load_All //
CREATE PROCEDURE DATA_CHDiscountComAgent_Load_All()
BEGIN
    SELECT ID, Parent, ComAgent, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar,
           DiscountLaundry, DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu,
           DayFrom, DayTo
    FROM DATA_CHDiscountComAgent ORDER BY ComAgent, DayFrom, NgayThang, ID;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_Load_ByParent //
CREATE PROCEDURE DATA_CHDiscountComAgent_Load_ByParent(IN mvarParent INT)
BEGIN
    SELECT ID, Parent, ComAgent, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar,
           DiscountLaundry, DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu,
           DayFrom, DayTo
    FROM DATA_CHDiscountComAgent WHERE Parent = mvarParent ORDER BY ID;
END //

-- mvarFlagType is optional (one overload of the client leaves it out, so it comes as NULL).
DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_Load_ByNgayThang //
CREATE PROCEDURE DATA_CHDiscountComAgent_Load_ByNgayThang(IN mvarNgayDau DATETIME,
    IN mvarNgayCuoi DATETIME, IN mvarFlagType INT)
BEGIN
    SELECT ID, Parent, ComAgent, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar,
           DiscountLaundry, DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu,
           DayFrom, DayTo
    FROM DATA_CHDiscountComAgent
    WHERE NgayThang >= DATE(mvarNgayDau) AND NgayThang < DATE(mvarNgayCuoi) + INTERVAL 1 DAY
      AND (mvarFlagType IS NULL OR FlagType = mvarFlagType)
    ORDER BY NgayThang, ID;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_Load_ByComAgentAndDay //
CREATE PROCEDURE DATA_CHDiscountComAgent_Load_ByComAgentAndDay(IN mvarComAgent INT,
    IN mvarDayFrom INT, IN mvarDayTo INT)
BEGIN
    SELECT ID, Parent, ComAgent, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar,
           DiscountLaundry, DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu,
           DayFrom, DayTo
    FROM DATA_CHDiscountComAgent
    WHERE ComAgent = mvarComAgent AND DayFrom = mvarDayFrom AND DayTo = mvarDayTo
    ORDER BY NgayThang DESC, ID DESC LIMIT 1;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_Load_ByComAgentAndDayTrongKhoang //
CREATE PROCEDURE DATA_CHDiscountComAgent_Load_ByComAgentAndDayTrongKhoang(IN mvarComAgent INT,
    IN mvarDay INT)
BEGIN
    SELECT ID, Parent, ComAgent, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar,
           DiscountLaundry, DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu,
           DayFrom, DayTo
    FROM DATA_CHDiscountComAgent
    WHERE ComAgent = mvarComAgent AND mvarDay BETWEEN DayFrom AND DayTo
    ORDER BY NgayThang DESC, ID DESC LIMIT 1;
END //

-- DATA_CHDiscountComAgent_Load_ByComAgentAndDayTrongKhoang_NgayApDung, under its first 64 characters
-- (MariaDB's longest name; the SQL Server stand-in calls it so): the rates in force on
-- mvarNgayApDung (set on or before that day), the latest first.
DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_Load_ByComAgentAndDayTrongKhoang_NgayApD //
CREATE PROCEDURE DATA_CHDiscountComAgent_Load_ByComAgentAndDayTrongKhoang_NgayApD(
    IN mvarComAgent INT, IN mvarDay INT, IN mvarNgayApDung DATETIME)
BEGIN
    SELECT ID, Parent, ComAgent, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar,
           DiscountLaundry, DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu,
           DayFrom, DayTo
    FROM DATA_CHDiscountComAgent
    WHERE ComAgent = mvarComAgent AND mvarDay BETWEEN DayFrom AND DayTo
      AND NgayThang < DATE(mvarNgayApDung) + INTERVAL 1 DAY
    ORDER BY NgayThang DESC, ID DESC;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_LoadLastDiscountFB //
CREATE PROCEDURE DATA_CHDiscountComAgent_LoadLastDiscountFB(IN mvarComAgent INT)
BEGIN
    SELECT DiscountFB FROM DATA_CHDiscountComAgent WHERE ComAgent = mvarComAgent
    ORDER BY NgayThang DESC, ID DESC LIMIT 1;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_LoadLastDiscountFBBySoNgayO //
CREATE PROCEDURE DATA_CHDiscountComAgent_LoadLastDiscountFBBySoNgayO(IN mvarComAgent INT, IN mvarSoNgay INT)
BEGIN
    SELECT DiscountFB FROM DATA_CHDiscountComAgent
    WHERE ComAgent = mvarComAgent AND mvarSoNgay BETWEEN DayFrom AND DayTo
    ORDER BY NgayThang DESC, ID DESC LIMIT 1;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_LoadLastDiscountMiniBar //
CREATE PROCEDURE DATA_CHDiscountComAgent_LoadLastDiscountMiniBar(IN mvarComAgent INT)
BEGIN
    SELECT DiscountMiniBar FROM DATA_CHDiscountComAgent WHERE ComAgent = mvarComAgent
    ORDER BY NgayThang DESC, ID DESC LIMIT 1;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_LoadLastDiscountOtherSevices //
CREATE PROCEDURE DATA_CHDiscountComAgent_LoadLastDiscountOtherSevices(IN mvarComAgent INT)
BEGIN
    SELECT DiscountOtherSerices FROM DATA_CHDiscountComAgent WHERE ComAgent = mvarComAgent
    ORDER BY NgayThang DESC, ID DESC LIMIT 1;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_LoadLastDiscountLaundry //
CREATE PROCEDURE DATA_CHDiscountComAgent_LoadLastDiscountLaundry(IN mvarComAgent INT)
BEGIN
    SELECT DiscountLaundry FROM DATA_CHDiscountComAgent WHERE ComAgent = mvarComAgent
    ORDER BY NgayThang DESC, ID DESC LIMIT 1;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_LoadLastDiscountLaundrySoNgayO //
CREATE PROCEDURE DATA_CHDiscountComAgent_LoadLastDiscountLaundrySoNgayO(IN mvarComAgent INT, IN mvarSoNgay INT)
BEGIN
    SELECT DiscountLaundry FROM DATA_CHDiscountComAgent
    WHERE ComAgent = mvarComAgent AND mvarSoNgay BETWEEN DayFrom AND DayTo
    ORDER BY NgayThang DESC, ID DESC LIMIT 1;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_Load_GhiChu_ByComAgentAndDayTrongKhoang //
CREATE PROCEDURE DATA_CHDiscountComAgent_Load_GhiChu_ByComAgentAndDayTrongKhoang(IN mvarComAgent INT,
    IN mvarDay INT)
BEGIN
    SELECT GhiChu FROM DATA_CHDiscountComAgent
    WHERE ComAgent = mvarComAgent AND mvarDay BETWEEN DayFrom AND DayTo
    ORDER BY NgayThang DESC, ID DESC LIMIT 1;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_Insert //
CREATE PROCEDURE DATA_CHDiscountComAgent_Insert(INOUT mvarID INT, IN mvarParent INT,
    IN mvarComAgent INT, IN mvarNgayThang DATETIME, IN mvarDiscountFB DOUBLE,
    IN mvarDiscountRoom DOUBLE, IN mvarDiscountMiniBar DOUBLE, IN mvarDiscountLaundry DOUBLE,
    IN mvarDiscountOtherSerices DOUBLE, IN mvarNguoiDung INT, IN mvarCapDo INT, IN mvarTGTN DATETIME,
    IN mvarFlagType INT, IN mvarStatus INT, IN mvarGhiChu VARCHAR(255), IN mvarDayFrom INT,
    IN mvarDayTo INT)
BEGIN
    INSERT INTO DATA_CHDiscountComAgent (Parent, ComAgent, NgayThang, DiscountFB, DiscountRoom,
        DiscountMiniBar, DiscountLaundry, DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType,
        Status, GhiChu, DayFrom, DayTo)
    VALUES (IFNULL(mvarParent, 0), IFNULL(mvarComAgent, 0), mvarNgayThang, IFNULL(mvarDiscountFB, 0),
        IFNULL(mvarDiscountRoom, 0), IFNULL(mvarDiscountMiniBar, 0), IFNULL(mvarDiscountLaundry, 0),
        IFNULL(mvarDiscountOtherSerices, 0), IFNULL(mvarNguoiDung, 0), IFNULL(mvarCapDo, 0),
        IFNULL(mvarTGTN, NOW()), IFNULL(mvarFlagType, 0), IFNULL(mvarStatus, 0), mvarGhiChu,
        IFNULL(mvarDayFrom, 0), IFNULL(mvarDayTo, 0));
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_Update //
CREATE PROCEDURE DATA_CHDiscountComAgent_Update(IN mvarID INT, IN mvarParent INT,
    IN mvarComAgent INT, IN mvarNgayThang DATETIME, IN mvarDiscountFB DOUBLE,
    IN mvarDiscountRoom DOUBLE, IN mvarDiscountMiniBar DOUBLE, IN mvarDiscountLaundry DOUBLE,
    IN mvarDiscountOtherSerices DOUBLE, IN mvarNguoiDung INT, IN mvarCapDo INT, IN mvarTGTN DATETIME,
    IN mvarFlagType INT, IN mvarStatus INT, IN mvarGhiChu VARCHAR(255), IN mvarDayFrom INT,
    IN mvarDayTo INT)
BEGIN
    UPDATE DATA_CHDiscountComAgent SET Parent = IFNULL(mvarParent, 0),
        ComAgent = IFNULL(mvarComAgent, 0), NgayThang = mvarNgayThang,
        DiscountFB = IFNULL(mvarDiscountFB, 0), DiscountRoom = IFNULL(mvarDiscountRoom, 0),
        DiscountMiniBar = IFNULL(mvarDiscountMiniBar, 0),
        DiscountLaundry = IFNULL(mvarDiscountLaundry, 0),
        DiscountOtherSerices = IFNULL(mvarDiscountOtherSerices, 0),
        NguoiDung = IFNULL(mvarNguoiDung, 0), CapDo = IFNULL(mvarCapDo, 0),
        TGTN = IFNULL(mvarTGTN, TGTN), FlagType = IFNULL(mvarFlagType, 0),
        Status = IFNULL(mvarStatus, 0), GhiChu = mvarGhiChu, DayFrom = IFNULL(mvarDayFrom, 0),
        DayTo = IFNULL(mvarDayTo, 0)
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_Delete //
CREATE PROCEDURE DATA_CHDiscountComAgent_Delete(IN mvarID INT)
BEGIN
    DELETE FROM DATA_CHDiscountComAgent WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_CHDiscountComAgent_Delete_ByParent //
CREATE PROCEDURE DATA_CHDiscountComAgent_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM DATA_CHDiscountComAgent WHERE Parent = mvarParent;
END //

DELIMITER ;

-- ---------------------------------------------------------------------------------------------
-- Seed rows
-- ---------------------------------------------------------------------------------------------
INSERT IGNORE INTO DMUC_CHDonViTienTe (ID, Ma, Ten) VALUES
    (1, 'VND', 'VND'), (2, 'USD', 'USD'), (3, 'EUR', 'EUR'), (4, 'JPY', 'JPY');

-- The option rows: ID = SystemOptions value, Ma = the member's name.
INSERT IGNORE INTO DMUC_CHTuyChon (ID, Ma, Ten, GiaTri) VALUES
    (1, 'UserDefault', 'User Default', ''), (2, 'TienTeNgamDinh', 'Tien Te Ngam Dinh', 'VND'),
    (3, 'ChongLenThue', 'Chong Len Thue', ''), (4, 'NhaHangNgamDinh', 'Nha Hang Ngam Dinh', ''),
    (5, 'LTSP', 'LTSP', ''), (6, 'NightAuditorType', 'Night Auditor Type', ''),
    (7, 'NightAuditorTime', 'Night Auditor Time', ''), (8, 'TimeDelayNoShow', 'Time Delay No Show', ''),
    (9, 'VATChargeFactor', 'VAT Charge Factor', '10'), (10, 'ServicesChargeFactor', 'Services Charge Factor', '5'),
    (11, 'ArrivalDefaultAdd', 'Arrival Default Add', ''), (12, 'NightStay', 'Night Stay', ''),
    (13, 'ExtraBed', 'Extra Bed', ''), (14, 'TimeDelayForServe', 'Time Delay For Serve', ''),
    (15, 'MinibarIncludeVAT', 'Minibar Include VAT', ''), (16, 'LaundryInculdeVAT', 'Laundry Inculde VAT', ''),
    (17, 'OtherServicesIncludeVAT', 'Other Services Include VAT', ''), (18, 'MinibarMustInputDetailItems', 'Minibar Must Input Detail Items', ''),
    (19, 'LaundryMustInputDetailsItems', 'Laundry Must Input Details Items', ''), (20, 'RoomChargeIncludedVATAndSC', 'Room Charge Included VAT And SC', ''),
    (21, 'CheckVATInvoiceWhenCheckOut', 'Check VAT Invoice When Check Out', ''), (22, 'TimeToChangePMHousekeeping', 'Time To Change PM Housekeeping', ''),
    (23, 'AutomaticSendEmail', 'Automatic Send Email', ''), (24, 'EmailAddress', 'Email Address', ''),
    (25, 'EmailAltertive', 'Email Altertive', ''), (26, 'TimeToSendEmail', 'Time To Send Email', ''),
    (27, 'SMTPDefault', 'SMTP Default', ''), (28, 'EmailFrom', 'Email From', ''),
    (29, 'AR_InputeVoucherCityLedger', 'AR Inpute Voucher City Ledger', ''), (30, 'AR_CheckDateWhenInput', 'AR Check Date When Input', ''),
    (31, 'FO_AutoUpdateGuest', 'FO Auto Update Guest', ''), (32, 'FO_InputDescriptionForCancelReservation', 'FO Input Description For Cancel Reservation', ''),
    (33, 'CheckLimitCityLedger', 'Check Limit City Ledger', ''), (34, 'AutomacticApplyVATChargeFB', 'Automactic Apply VAT Charge FB', ''),
    (35, 'AutomacticApplyServiceChargeFB', 'Automactic Apply Service Charge FB', ''), (36, 'DefaultCurrencyAtFB', 'Default Currency At FB', ''),
    (37, 'DefaultCurrencyAtOtherOutlet', 'Default Currency At Other Outlet', ''), (38, 'PrintResgistrationCardWhenWlakIN', 'Print Resgistration Card When Wlak IN', ''),
    (39, 'TotalFloor', 'Total Floor', ''), (40, 'TotalRoomInFloor', 'Total Room In Floor', ''),
    (41, 'FloorStartRoom', 'Floor Start Room', ''), (42, 'GridHeight', 'Grid Height', ''),
    (43, 'GridWidth', 'Grid Width', ''), (44, 'AllowedChangeArrivalDate', 'Allowed Change Arrival Date', ''),
    (45, 'AllowedChangeDepartureDate', 'Allowed Change Departure Date', ''), (46, 'ShowPlanByFloor', 'Show Plan By Floor', ''),
    (47, 'AutoCancelCutOfDate', 'Auto Cancel Cut Of Date', ''), (48, 'AutoInputVoucherNumber', 'Auto Input Voucher Number', ''),
    (49, 'LaundryIncludeSC', 'Laundry Include SC', ''), (50, 'MinibarIncludedSC', 'Minibar Included SC', ''),
    (51, 'OtherServiceIncludeSC', 'Other Service Include SC', ''), (52, 'VoucherMinibarRequireNumber', 'Voucher Minibar Require Number', ''),
    (53, 'VoucherLaundryRequireNumber', 'Voucher Laundry Require Number', ''), (54, 'VoucherOtherRequireNumber', 'Voucher Other Require Number', ''),
    (55, 'RebateRequireNumber', 'Rebate Require Number', ''), (56, 'AutoChargeLateCO', 'Auto Charge Late CO', ''),
    (57, 'TimeToCheckOut', 'Time To Check Out', ''), (58, 'LateChechOut1', 'Late Chech Out1', ''),
    (59, 'LateCheckOut2', 'Late Check Out2', ''), (60, 'OTO1', 'OTO1', ''),
    (61, 'OTO2', 'OTO2', ''), (62, 'TimeAcceptCancelCI', 'Time Accept Cancel CI', ''),
    (63, 'AutoChargeBankFee', 'Auto Charge Bank Fee', ''), (64, 'COM_EnableComunicationPABX', 'COM Enable Comunication PABX', ''),
    (65, 'COM_COMPortToPABX', 'COM COM Port To PABX', ''), (66, 'COM_COMPortToLockSystem', 'COM COM Port To Lock System', ''),
    (67, 'COM_IPPABXServer', 'COM IPPABX Server', ''), (68, 'COM_IPLockServer', 'COM IP Lock Server', ''),
    (69, 'COM_IPPortToPABX', 'COM IP Port To PABX', ''), (70, 'COM_IPPortToLockSystem', 'COM IP Port To Lock System', ''),
    (71, 'COM_EnableLockSystem', 'COM Enable Lock System', ''), (72, 'COM_BaudRateToPABX', 'COM Baud Rate To PABX', ''),
    (73, 'COM_BaudRateToLockSystem', 'COM Baud Rate To Lock System', ''), (74, 'LockSystem', 'Lock System', ''),
    (75, 'PABXSystem', 'PABX System', ''), (76, 'CodeLocal', 'Code Local', ''),
    (77, 'VAT_FB', 'VAT FB', ''), (78, 'InputUserNameWhenShowFolio', 'Input User Name When Show Folio', ''),
    (79, 'IntergratedWithISS', 'Intergrated With ISS', ''), (80, 'TaoPhieuXuatKho_POS', 'Tao Phieu Xuat Kho POS', ''),
    (81, 'TaoPhieuThu_FO', 'Tao Phieu Thu FO', ''), (82, 'TaoPhieuThu_POS', 'Tao Phieu Thu POS', ''),
    (83, 'TachThueKhiChuyenDuLieu', 'Tach Thue Khi Chuyen Du Lieu', ''), (84, 'TaoPhieuXuatKho_Minibar', 'Tao Phieu Xuat Kho Minibar', ''),
    (85, 'TaoPhieuXuatKho_HSKP', 'Tao Phieu Xuat Kho HSKP', ''), (86, 'CheckCreditCardNumber', 'Check Credit Card Number', ''),
    (87, 'GiaNhapVaoDaBaoGomVAT', 'Gia Nhap Vao Da Bao Gom VAT', ''), (88, 'TuDongTachThueTrenCacTKTK', 'Tu Dong Tach Thue Tren Cac TKTK', ''),
    (89, 'TuDongTachBreakfats', 'Tu Dong Tach Breakfats', ''), (90, 'TyleGiamGiaSoVoiRateCode', 'Tyle Giam Gia So Voi Rate Code', ''),
    (91, 'SoLuongCopyHoaDonPOSKhiIn', 'So Luong Copy Hoa Don POS Khi In', ''), (92, 'BatBuocInFolioTruocKhiCheckOut', 'Bat Buoc In Folio Truoc Khi Check Out', ''),
    (93, 'KiemTraThongTinHoSoKhach', 'Kiem Tra Thong Tin Ho So Khach', ''), (94, 'TheoDoiCongNoTheoTungPhong', 'Theo Doi Cong No Theo Tung Phong', ''),
    (95, 'KetNoiVoiPABX', 'Ket Noi Voi PABX', ''), (96, 'NhapSoFolioNgaySauKhiIn', 'Nhap So Folio Ngay Sau Khi In', ''),
    (97, 'AutomaticGenerateInvoiceNo', 'Automatic Generate Invoice No', ''), (98, 'ConnectWithCookingOrder', 'Connect With Cooking Order', ''),
    (99, 'SoLeCuaTienSauDauPhay', 'So Le Cua Tien Sau Dau Phay', ''), (100, 'TenCSDL_ISS', 'Ten CSDL ISS', ''),
    (101, 'Ma_DVCS_ISS', 'Ma DVCS ISS', ''), (102, 'SoLuongKhachLeNgamDinh', 'So Luong Khach Le Ngam Dinh', ''),
    (103, 'SoLuongKhachDoanNGamDinh', 'So Luong Khach Doan N Gam Dinh', ''), (104, 'DonGiaExtraBedKhachLe', 'Don Gia Extra Bed Khach Le', ''),
    (105, 'DonGiaExtraBedKhachDoan', 'Don Gia Extra Bed Khach Doan', ''), (106, 'TuDongTinhTienTheoGio', 'Tu Dong Tinh Tien Theo Gio', ''),
    (107, 'TuDongTinhTienTheoGio_BlockDau', 'Tu Dong Tinh Tien Theo Gio Block Dau', ''), (108, 'TuDongTinhTienTheoGio_BlockTiepTheo', 'Tu Dong Tinh Tien Theo Gio Block Tiep Theo', ''),
    (109, 'TuDongTinhTienTheoGio_SoDungSai', 'Tu Dong Tinh Tien Theo Gio So Dung Sai', ''), (110, 'Print_GuestInHouse', 'Print Guest In House', ''),
    (111, 'Print_Arrival', 'Print Arrival', ''), (112, 'Print_Departure', 'Print Departure', ''),
    (113, 'CheckCityLedger_Company', 'Check City Ledger Company', ''), (114, 'Check_RateCode', 'Check Rate Code', ''),
    (115, 'Check_Res_Source', 'Check Res Source', ''), (116, 'Check_Res_Type', 'Check Res Type', ''),
    (117, 'Check_Res_Market', 'Check Res Market', ''), (118, 'PostRoomChargeSharedGuests', 'Post Room Charge Shared Guests', ''),
    (119, 'TruyenKhach_CI_ToDay_PA18', 'Truyen Khach CI To Day PA18', ''), (120, 'ConnectingRooms', 'Connecting Rooms', ''),
    (121, 'FO_InputDescriptionForCancelCheckIn', 'FO Input Description For Cancel Check In', ''), (122, 'FO_InputDescriptionForCancelCheckOut', 'FO Input Description For Cancel Check Out', ''),
    (123, 'TachTaiKhoan2013', 'Tach Tai Khoan2013', ''), (124, 'Check_Birthday', 'Check Birthday', ''),
    (125, 'Check_Passport', 'Check Passport', ''), (126, 'Check_Nationality', 'Check Nationality', ''),
    (127, 'TuDongGanAutoID', 'Tu Dong Gan Auto ID', ''), (128, 'DateTimeFormat', 'Date Time Format', ''),
    (129, 'AttachCommentRouting', 'Attach Comment Routing', ''), (130, 'DefaultSummaryWhenPrintFolio', 'Default Summary When Print Folio', ''),
    (131, 'Check_COM_AGENT', 'Check COM AGENT', ''), (132, 'CheckOutletPayment', 'Check Outlet Payment', ''),
    (133, 'SoNgayNgamDinh_Forecast', 'So Ngay Ngam Dinh Forecast', ''), (134, 'SoNgayNgamDinh_RoomRack', 'So Ngay Ngam Dinh Room Rack', ''),
    (135, 'AutoChangeRateWithExchangeRate', 'Auto Change Rate With Exchange Rate', ''), (136, 'AutoChangeRateCodeForDayUse', 'Auto Change Rate Code For Day Use', ''),
    (137, 'TuInHoaDonGTGT_FO', 'Tu In Hoa Don GTGT FO', ''), (138, 'DisableHSU', 'Disable HSU', ''),
    (139, 'DisableCOMP', 'Disable COMP', ''), (140, 'AutoApplyGuestAddressSameCompany', 'Auto Apply Guest Address Same Company', ''),
    (141, 'KhongThayDoiHoaDonKhiDaIn', 'Khong Thay Doi Hoa Don Khi Da In', ''), (142, 'MaDVCS_ISS2', 'Ma DVCS ISS2', ''),
    (143, 'HeThongKeToan1So', 'He Thong Ke Toan1 So', ''), (144, 'KhachCheckOutMoiDoDoanhThu', 'Khach Check Out Moi Do Doanh Thu', ''),
    (145, 'AutoSetMaster', 'Auto Set Master', ''), (146, 'AutoGenCommentMinibar', 'Auto Gen Comment Minibar', ''),
    (147, 'AutoGenISSVoucher', 'Auto Gen ISS Voucher', ''), (148, 'KyHieuHoaDonGTGT', 'Ky Hieu Hoa Don GTGT', ''),
    (149, 'DienGiaiFolioLayTheoVN', 'Dien Giai Folio Lay Theo VN', ''), (150, 'KhongLayVoucherNoVaoDienGiaiFolio', 'Khong Lay Voucher No Vao Dien Giai Folio', ''),
    (151, 'TuDongLayPaymentMethod', 'Tu Dong Lay Payment Method', ''), (152, 'NgamDinhInGTGT_FO', 'Ngam Dinh In GTGT FO', ''),
    (153, 'LayNgayHienThoiKhiInHoaDon', 'Lay Ngay Hien Thoi Khi In Hoa Don', ''), (154, 'DoiTienCoHachToan', 'Doi Tien Co Hach Toan', ''),
    (155, 'GhiLaiCacFolioNO', 'Ghi Lai Cac Folio NO', ''), (156, 'GiaPOSChuaBaoGomThuePhi', 'Gia POS Chua Bao Gom Thue Phi', ''),
    (157, 'EmailCustomerService', 'Email Customer Service', ''), (158, 'eInvoice', 'e Invoice', ''),
    (159, 'AutoCheckTracerUnressolved', 'Auto Check Tracer Unressolved', '');
