-- BL05KhachHang1 (customers, agents, companies): customers, customer kinds, rate codes, markets,
-- addresses. Procedures are <Table>_<Verb>; parameters are the client's names without '@'.
-- Load procedures return the columns in the order the readers take them by position.
-- Re-runnable.
SET NAMES utf8mb4;
CREATE DATABASE IF NOT EXISTS HotelSystem CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE HotelSystem;

-- ---------------------------------------------------------------------------------------------
-- Tables
-- ---------------------------------------------------------------------------------------------
-- Column order is the row layout read by position (0..33). FlagType = DMUC_CHPhanLoaiKhachHang.ID,
-- NguoiDung = BS_DMUC_NguoiDung.ID, DiaChi = DMUC_CHDiaChi.ID, RateCode/RateCode2 = DMUC_FORateCode.ID.
CREATE TABLE IF NOT EXISTS DMUC_CHKhachHang (
    ID INT NOT NULL AUTO_INCREMENT,
    GeoCode INT NOT NULL DEFAULT 0,
    Ma VARCHAR(255) NOT NULL DEFAULT '',
    Ten VARCHAR(255) NOT NULL DEFAULT '',
    DiaChi INT NOT NULL DEFAULT 0,
    DiaChiText VARCHAR(255) NULL,
    GiamDoc VARCHAR(255) NULL,
    DienThoai VARCHAR(255) NULL,
    Fax VARCHAR(255) NULL,
    TaiKhoan VARCHAR(255) NULL,
    MaSoThue VARCHAR(255) NULL,
    KeToanTruong VARCHAR(255) NULL,
    NguoiGiaoDich VARCHAR(255) NULL,
    WebSite VARCHAR(255) NULL,
    Email VARCHAR(255) NULL,
    GhiChu VARCHAR(255) NULL,
    Store1 VARCHAR(255) NULL,
    Store2 VARCHAR(255) NULL,
    Store3 INT NOT NULL DEFAULT 0,
    Store4 DOUBLE NOT NULL DEFAULT 0,
    FlagType INT NOT NULL DEFAULT 0,
    NguoiDung INT NOT NULL DEFAULT 0,
    CapDo INT NOT NULL DEFAULT 0,
    TGTN DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    RateCode INT NOT NULL DEFAULT 0,
    AccCode VARCHAR(255) NULL,
    SalesID VARCHAR(255) NULL,
    IsPrintRate TINYINT(1) NOT NULL DEFAULT 0,
    IsRateNet TINYINT(1) NOT NULL DEFAULT 0,
    TenDayDu VARCHAR(255) NULL,
    GUID CHAR(36) NULL,
    DiaChiGUID CHAR(36) NULL,
    RCGUID CHAR(36) NULL,
    RateCode2 INT NOT NULL DEFAULT 0,
    PRIMARY KEY (ID),
    KEY IX_KhachHang_Ma (Ma),
    KEY IX_KhachHang_FlagType (FlagType),
    KEY IX_KhachHang_GeoCode (GeoCode)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Customer kinds (BLIndex: ID, Ten); IDs are IxdaLio's ZENLETECDefineApps.TypePhanLoaiKhachHang.
CREATE TABLE IF NOT EXISTS DMUC_CHPhanLoaiKhachHang (
    ID INT NOT NULL AUTO_INCREMENT,
    Ten VARCHAR(255) NOT NULL DEFAULT '',
    PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Addresses (BLData60.BLDiaChi: ID, Ten).
CREATE TABLE IF NOT EXISTS DMUC_CHDiaChi (
    ID INT NOT NULL AUTO_INCREMENT,
    Ten VARCHAR(255) NOT NULL DEFAULT '',
    PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Rate codes, read by BFORateCode_A by position (0..16). Market = DMUC_FOReservationMarket.ID.
CREATE TABLE IF NOT EXISTS DMUC_FORateCode (
    ID INT NOT NULL AUTO_INCREMENT,
    Parrent INT NOT NULL DEFAULT 0,
    Ma VARCHAR(255) NOT NULL DEFAULT '',
    Ten VARCHAR(255) NOT NULL DEFAULT '',
    GhiChu VARCHAR(255) NULL,
    DiscountFB DOUBLE NOT NULL DEFAULT 0,
    DiscountLaundry DOUBLE NOT NULL DEFAULT 0,
    DiscountOther DOUBLE NOT NULL DEFAULT 0,
    DiscountMinibar DOUBLE NOT NULL DEFAULT 0,
    NguoiDung INT NOT NULL DEFAULT 0,
    CapDo INT NOT NULL DEFAULT 0,
    TGTN DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    NguoiDung2 INT NOT NULL DEFAULT 0,
    TGTN2 DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    DateFrom DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    DateTo DATETIME NOT NULL DEFAULT '1900-01-01 00:00:00',
    Market INT NOT NULL DEFAULT 0,
    PRIMARY KEY (ID),
    KEY IX_RateCode_Ma (Ma),
    KEY IX_RateCode_Parrent (Parrent)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Reservation markets (BLData60.BLMaTenParent: ID, Parent, Ma, Ten, GhiChu).
CREATE TABLE IF NOT EXISTS DMUC_FOReservationMarket (
    ID INT NOT NULL AUTO_INCREMENT,
    Parent INT NOT NULL DEFAULT 0,
    Ma VARCHAR(255) NOT NULL DEFAULT '',
    Ten VARCHAR(255) NOT NULL DEFAULT '',
    GhiChu VARCHAR(255) NULL,
    PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

DELIMITER //

-- ---------------------------------------------------------------------------------------------
-- DMUC_CHKhachHang: 0 ID, 1 GeoCode, 2 Ma, 3 Ten, 4 DiaChi, 5 DiaChiText, 6 GiamDoc, 7 DienThoai,
-- 8 Fax, 9 TaiKhoan, 10 MaSoThue, 11 KeToanTruong, 12 NguoiGiaoDich, 13 WebSite, 14 Email,
-- 15 GhiChu, 16 Store1, 17 Store2, 18 Store3, 19 Store4, 20 FlagType, 21 NguoiDung, 22 CapDo,
-- 23 TGTN, 24 RateCode, 25 AccCode, 26 SalesID, 27 IsPrintRate, 28 IsRateNet, 29 TenDayDu,
-- 30 GUID, 31 DiaChiGUID, 32 RCGUID, 33 RateCode2
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS DMUC_CHKhachHang_Load //
CREATE PROCEDURE DMUC_CHKhachHang_Load(IN mvarID INT)
BEGIN
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue,
           KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4,
           FlagType, NguoiDung, CapDo, TGTN, RateCode, AccCode, SalesID, IsPrintRate, IsRateNet,
           TenDayDu, GUID, DiaChiGUID, RCGUID, RateCode2
    FROM DMUC_CHKhachHang WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHKhachHang_Load_ByMa //
CREATE PROCEDURE DMUC_CHKhachHang_Load_ByMa(IN mvarMa VARCHAR(255))
BEGIN
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue,
           KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4,
           FlagType, NguoiDung, CapDo, TGTN, RateCode, AccCode, SalesID, IsPrintRate, IsRateNet,
           TenDayDu, GUID, DiaChiGUID, RCGUID, RateCode2
    FROM DMUC_CHKhachHang WHERE Ma = mvarMa
    ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHKhachHang_Load_LikeMa //
CREATE PROCEDURE DMUC_CHKhachHang_Load_LikeMa(IN mvarMa VARCHAR(255))
BEGIN
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue,
           KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4,
           FlagType, NguoiDung, CapDo, TGTN, RateCode, AccCode, SalesID, IsPrintRate, IsRateNet,
           TenDayDu, GUID, DiaChiGUID, RCGUID, RateCode2
    FROM DMUC_CHKhachHang WHERE Ma LIKE CONCAT(mvarMa, '%')
    ORDER BY Ma, ID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHKhachHang_Load_All //
CREATE PROCEDURE DMUC_CHKhachHang_Load_All()
BEGIN
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue,
           KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4,
           FlagType, NguoiDung, CapDo, TGTN, RateCode, AccCode, SalesID, IsPrintRate, IsRateNet,
           TenDayDu, GUID, DiaChiGUID, RCGUID, RateCode2
    FROM DMUC_CHKhachHang
    ORDER BY Ma, ID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHKhachHang_Load_ByFlagType //
CREATE PROCEDURE DMUC_CHKhachHang_Load_ByFlagType(IN mvarFlagType INT)
BEGIN
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue,
           KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4,
           FlagType, NguoiDung, CapDo, TGTN, RateCode, AccCode, SalesID, IsPrintRate, IsRateNet,
           TenDayDu, GUID, DiaChiGUID, RCGUID, RateCode2
    FROM DMUC_CHKhachHang WHERE FlagType = mvarFlagType
    ORDER BY Ma, ID;
END //

-- Columns 0..33 as above, then 34 the kind's name, 35 the user's ID, 36 UserName,
-- 37 Description, 38 FullName (the collection skips 35).
DROP PROCEDURE IF EXISTS DMUC_CHKhachHang_Load_ByFlagType2 //
CREATE PROCEDURE DMUC_CHKhachHang_Load_ByFlagType2(IN mvarFlagType INT)
BEGIN
    SELECT k.ID, k.GeoCode, k.Ma, k.Ten, k.DiaChi, k.DiaChiText, k.GiamDoc, k.DienThoai, k.Fax,
           k.TaiKhoan, k.MaSoThue, k.KeToanTruong, k.NguoiGiaoDich, k.WebSite, k.Email, k.GhiChu,
           k.Store1, k.Store2, k.Store3, k.Store4, k.FlagType, k.NguoiDung, k.CapDo, k.TGTN,
           k.RateCode, k.AccCode, k.SalesID, k.IsPrintRate, k.IsRateNet, k.TenDayDu, k.GUID,
           k.DiaChiGUID, k.RCGUID, k.RateCode2,
           p.Ten AS TenPhanLoai, n.ID AS IDNguoiDung, n.UserName, n.Description, n.FullName
    FROM DMUC_CHKhachHang k
        LEFT JOIN DMUC_CHPhanLoaiKhachHang p ON p.ID = k.FlagType
        LEFT JOIN BS_DMUC_NguoiDung n ON n.ID = k.NguoiDung
    WHERE k.FlagType = mvarFlagType
    ORDER BY k.Ma, k.ID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHKhachHang_Insert //
CREATE PROCEDURE DMUC_CHKhachHang_Insert(INOUT mvarID INT, IN mvarGeoCode INT,
    IN mvarMa VARCHAR(255), IN mvarTen VARCHAR(255), IN mvarDiaChi INT,
    IN mvarDiaChiText VARCHAR(255), IN mvarGiamDoc VARCHAR(255), IN mvarDienThoai VARCHAR(255),
    IN mvarFax VARCHAR(255), IN mvarTaiKhoan VARCHAR(255), IN mvarMaSoThue VARCHAR(255),
    IN mvarKeToanTruong VARCHAR(255), IN mvarNguoiGiaoDich VARCHAR(255),
    IN mvarWebSite VARCHAR(255), IN mvarEmail VARCHAR(255), IN mvarGhiChu VARCHAR(255),
    IN mvarStore1 VARCHAR(255), IN mvarStore2 VARCHAR(255), IN mvarStore3 INT,
    IN mvarStore4 DOUBLE, IN mvarFlagType INT, IN mvarNguoiDung INT, IN mvarCapDo INT,
    IN mvarTGTN DATETIME, IN mvarRateCode INT, IN mvarAccCode VARCHAR(255),
    IN mvarSalesID VARCHAR(255), IN mvarIsPrintRate TINYINT(1), IN mvarIsRateNet TINYINT(1),
    IN mvarTenDayDu VARCHAR(255), IN mvarGUID CHAR(36), IN mvarDiaChiGUID CHAR(36),
    IN mvarRCGUID CHAR(36), IN mvarRateCode2 INT)
BEGIN
    INSERT INTO DMUC_CHKhachHang (GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax,
        TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2,
        Store3, Store4, FlagType, NguoiDung, CapDo, TGTN, RateCode, AccCode, SalesID,
        IsPrintRate, IsRateNet, TenDayDu, GUID, DiaChiGUID, RCGUID, RateCode2)
    VALUES (IFNULL(mvarGeoCode, 0), IFNULL(mvarMa, ''), IFNULL(mvarTen, ''), IFNULL(mvarDiaChi, 0),
        mvarDiaChiText, mvarGiamDoc, mvarDienThoai, mvarFax, mvarTaiKhoan, mvarMaSoThue,
        mvarKeToanTruong, mvarNguoiGiaoDich, mvarWebSite, mvarEmail, mvarGhiChu, mvarStore1,
        mvarStore2, IFNULL(mvarStore3, 0), IFNULL(mvarStore4, 0), IFNULL(mvarFlagType, 0),
        IFNULL(mvarNguoiDung, 0), IFNULL(mvarCapDo, 0), IFNULL(mvarTGTN, '1900-01-01'),
        IFNULL(mvarRateCode, 0), mvarAccCode, mvarSalesID, IFNULL(mvarIsPrintRate, 0),
        IFNULL(mvarIsRateNet, 0), mvarTenDayDu, mvarGUID, mvarDiaChiGUID, mvarRCGUID,
        IFNULL(mvarRateCode2, 0));
    SET mvarID = LAST_INSERT_ID();
END //

-- The caller's own ID; TenDayDu, the GUIDs and RateCode2 are not sent.
DROP PROCEDURE IF EXISTS DMUC_CHKhachHang_InsertWithID //
CREATE PROCEDURE DMUC_CHKhachHang_InsertWithID(IN mvarID INT, IN mvarGeoCode INT,
    IN mvarMa VARCHAR(255), IN mvarTen VARCHAR(255), IN mvarDiaChi INT,
    IN mvarDiaChiText VARCHAR(255), IN mvarGiamDoc VARCHAR(255), IN mvarDienThoai VARCHAR(255),
    IN mvarFax VARCHAR(255), IN mvarTaiKhoan VARCHAR(255), IN mvarMaSoThue VARCHAR(255),
    IN mvarKeToanTruong VARCHAR(255), IN mvarNguoiGiaoDich VARCHAR(255),
    IN mvarWebSite VARCHAR(255), IN mvarEmail VARCHAR(255), IN mvarGhiChu VARCHAR(255),
    IN mvarStore1 VARCHAR(255), IN mvarStore2 VARCHAR(255), IN mvarStore3 INT,
    IN mvarStore4 DOUBLE, IN mvarFlagType INT, IN mvarNguoiDung INT, IN mvarCapDo INT,
    IN mvarTGTN DATETIME, IN mvarRateCode INT, IN mvarAccCode VARCHAR(255),
    IN mvarSalesID VARCHAR(255), IN mvarIsPrintRate TINYINT(1), IN mvarIsRateNet TINYINT(1))
BEGIN
    INSERT INTO DMUC_CHKhachHang (ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai,
        Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1,
        Store2, Store3, Store4, FlagType, NguoiDung, CapDo, TGTN, RateCode, AccCode, SalesID,
        IsPrintRate, IsRateNet)
    VALUES (mvarID, IFNULL(mvarGeoCode, 0), IFNULL(mvarMa, ''), IFNULL(mvarTen, ''),
        IFNULL(mvarDiaChi, 0), mvarDiaChiText, mvarGiamDoc, mvarDienThoai, mvarFax, mvarTaiKhoan,
        mvarMaSoThue, mvarKeToanTruong, mvarNguoiGiaoDich, mvarWebSite, mvarEmail, mvarGhiChu,
        mvarStore1, mvarStore2, IFNULL(mvarStore3, 0), IFNULL(mvarStore4, 0),
        IFNULL(mvarFlagType, 0), IFNULL(mvarNguoiDung, 0), IFNULL(mvarCapDo, 0),
        IFNULL(mvarTGTN, '1900-01-01'), IFNULL(mvarRateCode, 0), mvarAccCode, mvarSalesID,
        IFNULL(mvarIsPrintRate, 0), IFNULL(mvarIsRateNet, 0));
END //

DROP PROCEDURE IF EXISTS DMUC_CHKhachHang_Update //
CREATE PROCEDURE DMUC_CHKhachHang_Update(IN mvarID INT, IN mvarGeoCode INT,
    IN mvarMa VARCHAR(255), IN mvarTen VARCHAR(255), IN mvarDiaChi INT,
    IN mvarDiaChiText VARCHAR(255), IN mvarGiamDoc VARCHAR(255), IN mvarDienThoai VARCHAR(255),
    IN mvarFax VARCHAR(255), IN mvarTaiKhoan VARCHAR(255), IN mvarMaSoThue VARCHAR(255),
    IN mvarKeToanTruong VARCHAR(255), IN mvarNguoiGiaoDich VARCHAR(255),
    IN mvarWebSite VARCHAR(255), IN mvarEmail VARCHAR(255), IN mvarGhiChu VARCHAR(255),
    IN mvarStore1 VARCHAR(255), IN mvarStore2 VARCHAR(255), IN mvarStore3 INT,
    IN mvarStore4 DOUBLE, IN mvarFlagType INT, IN mvarNguoiDung INT, IN mvarCapDo INT,
    IN mvarTGTN DATETIME, IN mvarRateCode INT, IN mvarAccCode VARCHAR(255),
    IN mvarSalesID VARCHAR(255), IN mvarIsPrintRate TINYINT(1), IN mvarIsRateNet TINYINT(1),
    IN mvarTenDayDu VARCHAR(255), IN mvarGUID CHAR(36), IN mvarDiaChiGUID CHAR(36),
    IN mvarRCGUID CHAR(36), IN mvarRateCode2 INT)
BEGIN
    UPDATE DMUC_CHKhachHang
    SET GeoCode = IFNULL(mvarGeoCode, 0), Ma = IFNULL(mvarMa, ''), Ten = IFNULL(mvarTen, ''),
        DiaChi = IFNULL(mvarDiaChi, 0), DiaChiText = mvarDiaChiText, GiamDoc = mvarGiamDoc,
        DienThoai = mvarDienThoai, Fax = mvarFax, TaiKhoan = mvarTaiKhoan,
        MaSoThue = mvarMaSoThue, KeToanTruong = mvarKeToanTruong,
        NguoiGiaoDich = mvarNguoiGiaoDich, WebSite = mvarWebSite, Email = mvarEmail,
        GhiChu = mvarGhiChu, Store1 = mvarStore1, Store2 = mvarStore2,
        Store3 = IFNULL(mvarStore3, 0), Store4 = IFNULL(mvarStore4, 0),
        FlagType = IFNULL(mvarFlagType, 0), NguoiDung = IFNULL(mvarNguoiDung, 0),
        CapDo = IFNULL(mvarCapDo, 0), TGTN = IFNULL(mvarTGTN, '1900-01-01'),
        RateCode = IFNULL(mvarRateCode, 0), AccCode = mvarAccCode, SalesID = mvarSalesID,
        IsPrintRate = IFNULL(mvarIsPrintRate, 0), IsRateNet = IFNULL(mvarIsRateNet, 0),
        TenDayDu = mvarTenDayDu, GUID = mvarGUID, DiaChiGUID = mvarDiaChiGUID,
        RCGUID = mvarRCGUID, RateCode2 = IFNULL(mvarRateCode2, 0)
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHKhachHang_Delete //
CREATE PROCEDURE DMUC_CHKhachHang_Delete(IN mvarID INT)
BEGIN
    DELETE FROM DMUC_CHKhachHang WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHKhachHang_Delete_ByParent //
CREATE PROCEDURE DMUC_CHKhachHang_Delete_ByParent(IN mvarGeoCode INT)
BEGIN
    DELETE FROM DMUC_CHKhachHang WHERE GeoCode = mvarGeoCode;
END //

-- ---------------------------------------------------------------------------------------------
-- Look-ups read by BLIndex / BLColIndex (columns ID, Ten by name)
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS DMUC_CHPhanLoaiKhachHang_Load //
CREATE PROCEDURE DMUC_CHPhanLoaiKhachHang_Load(IN mvarID INT)
BEGIN
    SELECT ID, Ten FROM DMUC_CHPhanLoaiKhachHang WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHPhanLoaiKhachHang_Load_All //
CREATE PROCEDURE DMUC_CHPhanLoaiKhachHang_Load_All()
BEGIN
    SELECT ID, Ten FROM DMUC_CHPhanLoaiKhachHang ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHDiaChi_Load //
CREATE PROCEDURE DMUC_CHDiaChi_Load(IN mvarID INT)
BEGIN
    SELECT ID, Ten FROM DMUC_CHDiaChi WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHDiaChi_Load_All //
CREATE PROCEDURE DMUC_CHDiaChi_Load_All()
BEGIN
    SELECT ID, Ten FROM DMUC_CHDiaChi ORDER BY Ten, ID;
END //

-- ---------------------------------------------------------------------------------------------
-- DMUC_FORateCode: 0 ID, 1 Parrent, 2 Ma, 3 Ten, 4 GhiChu, 5 DiscountFB, 6 DiscountLaundry,
-- 7 DiscountOther, 8 DiscountMinibar, 9 NguoiDung, 10 CapDo, 11 TGTN, 12 NguoiDung2, 13 TGTN2,
-- 14 DateFrom, 15 DateTo, 16 Market. _Load_All feeds the rate-code combos (BLColIndex: ID, Ten).
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS DMUC_FORateCode_Load //
CREATE PROCEDURE DMUC_FORateCode_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parrent, Ma, Ten, GhiChu, DiscountFB, DiscountLaundry, DiscountOther,
           DiscountMinibar, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, DateFrom, DateTo, Market
    FROM DMUC_FORateCode WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DMUC_FORateCode_Load_ByMa //
CREATE PROCEDURE DMUC_FORateCode_Load_ByMa(IN mvarMa VARCHAR(255))
BEGIN
    SELECT ID, Parrent, Ma, Ten, GhiChu, DiscountFB, DiscountLaundry, DiscountOther,
           DiscountMinibar, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, DateFrom, DateTo, Market
    FROM DMUC_FORateCode WHERE Ma = mvarMa
    ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS DMUC_FORateCode_Load_All //
CREATE PROCEDURE DMUC_FORateCode_Load_All()
BEGIN
    SELECT ID, Parrent, Ma, Ten, GhiChu, DiscountFB, DiscountLaundry, DiscountOther,
           DiscountMinibar, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, DateFrom, DateTo, Market
    FROM DMUC_FORateCode
    ORDER BY Ma, ID;
END //

DROP PROCEDURE IF EXISTS DMUC_FORateCode_Delete_ByParent //
CREATE PROCEDURE DMUC_FORateCode_Delete_ByParent(IN mvarParrent INT)
BEGIN
    DELETE FROM DMUC_FORateCode WHERE Parrent = mvarParrent;
END //

-- DMUC_FOReservationMarket, read by BLMaTenParent (columns ID, Parent, Ma, Ten, GhiChu by name).
DROP PROCEDURE IF EXISTS DMUC_FOReservationMarket_Load //
CREATE PROCEDURE DMUC_FOReservationMarket_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, Ma, Ten, GhiChu FROM DMUC_FOReservationMarket WHERE ID = mvarID;
END //

DELIMITER ;

-- ---------------------------------------------------------------------------------------------
-- Seed rows: the customer kinds (IDs of TypePhanLoaiKhachHang; Other shares 6 with Company),
-- and the few addresses, one market and the rate codes that the customer dialog lists.
-- ---------------------------------------------------------------------------------------------
INSERT IGNORE INTO DMUC_CHPhanLoaiKhachHang (ID, Ten) VALUES
    (1, 'Khách hàng'),
    (2, 'Nhà cung cấp'),
    (3, 'Nội bộ'),
    (4, 'Khách lẻ'),
    (5, 'Đại lý'),
    (6, 'Công ty');

INSERT IGNORE INTO DMUC_CHDiaChi (ID, Ten) VALUES
    (1, 'Hà Nội'),
    (2, 'TP. Hồ Chí Minh'),
    (3, 'Đà Nẵng');

INSERT IGNORE INTO DMUC_FOReservationMarket (ID, Parent, Ma, Ten, GhiChu) VALUES
    (1, 0, 'CORP', 'Corporate', NULL);

INSERT IGNORE INTO DMUC_FORateCode (ID, Parrent, Ma, Ten, GhiChu, Market) VALUES
    (1, 0, 'RACK', 'Rack rate', NULL, 1),
    (2, 0, 'CORP', 'Corporate rate', NULL, 1);
