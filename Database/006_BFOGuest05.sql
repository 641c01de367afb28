-- BFOGuest05 (guests): the guest profiles DATA_FOGuest (also behind BFOGuestReservation), the
-- passport images DATA_FOGuestPassport, and the look-up tables a guest loads by ID.
-- Procedures are <Table>_<Verb>; parameters are the client's names without '@'.
-- Re-runnable.
SET NAMES utf8mb4;
CREATE DATABASE IF NOT EXISTS HotelSystem CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE HotelSystem;

-- ---------------------------------------------------------------------------------------------
-- Tables
-- ---------------------------------------------------------------------------------------------
-- The columns stand in the order BFOGuest and BFOColGuest read them by position (0..62), so the
-- load procedures select DATA_FOGuest.*. Zip also carries the e-mail (GetZipEMail,
-- LoadLikeEmail); PassportDate is the passport's expiry. TGTN is never NULL: BFOGuest.Load
-- cannot read a NULL there, and rows made through BFOGuestReservation get the time of insert.
CREATE TABLE IF NOT EXISTS DATA_FOGuest (
    ID INT NOT NULL AUTO_INCREMENT, Parent INT DEFAULT 0,                          -- 0, 1
    GuestName VARCHAR(255) DEFAULT '', FistName VARCHAR(255) DEFAULT '',           -- 2, 3
    Titles INT DEFAULT 0, Adress VARCHAR(255) DEFAULT '', Zip VARCHAR(255) DEFAULT '', -- 4-6
    City VARCHAR(255) DEFAULT '', Profession VARCHAR(255) DEFAULT '',              -- 7, 8
    NoOfGuest INT DEFAULT 0, Phone VARCHAR(255) DEFAULT '',                        -- 9, 10
    Languages INT DEFAULT 0, Country INT DEFAULT 0, Nationality VARCHAR(255) DEFAULT '', -- 11-13
    Agent INT DEFAULT 0, Company INT DEFAULT 0, Source INT DEFAULT 0,              -- 14-16
    GroupsGuest INT DEFAULT 0, PrefLast TEXT, Comments TEXT,                       -- 17-19
    Passport VARCHAR(255) DEFAULT '', VisaNumber VARCHAR(255) DEFAULT '',          -- 20, 21
    VisaExpDate DATETIME DEFAULT '1900-01-01', EntryPort VARCHAR(255) DEFAULT '',  -- 22, 23
    EntryDate DATETIME DEFAULT '1900-01-01', ADNumber VARCHAR(255) DEFAULT '',     -- 24, 25
    CCNo VARCHAR(255) DEFAULT '', CCExpDate DATETIME DEFAULT '1900-01-01',         -- 26, 27
    CCMadeBy INT DEFAULT 0, Deposit DOUBLE DEFAULT 0, TaxCode VARCHAR(255) DEFAULT '', -- 28-30
    FlagType INT DEFAULT 0, NguoiDung INT DEFAULT 0, CapDo INT DEFAULT 0,          -- 31-33
    TGTN DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP, GuestType INT DEFAULT 0,     -- 34, 35
    BirthDay DATETIME DEFAULT '1900-01-01', Balance DOUBLE DEFAULT 0, IDFix INT DEFAULT 0, -- 36-38
    GUID CHAR(36) NULL, ParentGUID CHAR(36) NULL,                                  -- 39, 40
    AccountCode VARCHAR(255) DEFAULT '', PassportDate DATETIME DEFAULT '1900-01-01', -- 41, 42
    KhachNN VARCHAR(255) DEFAULT '', GioiTinh VARCHAR(255) DEFAULT '',             -- 43, 44
    LoaiGiayTo VARCHAR(255) DEFAULT '', NgheNghiep VARCHAR(255) DEFAULT '',        -- 45, 46
    DanToc VARCHAR(255) DEFAULT '', TonGiao VARCHAR(255) DEFAULT '',               -- 47, 48
    MucDichLuuTru VARCHAR(255) DEFAULT '', QuocGia_New VARCHAR(255) DEFAULT '',    -- 49, 50
    Tinh VARCHAR(255) DEFAULT '', Huyen VARCHAR(255) DEFAULT '', Xa VARCHAR(255) DEFAULT '', -- 51-53
    SoNhaDuong VARCHAR(255) DEFAULT '', HanTamTru DATETIME DEFAULT '1900-01-01',   -- 54, 55
    GhiChu TEXT, VietKieu VARCHAR(255) DEFAULT '', LoaiThiThuc VARCHAR(255) DEFAULT '', -- 56-58
    NoiCapThiThiThuc VARCHAR(255) DEFAULT '', LyDoHetHanTamTru VARCHAR(255) DEFAULT '', -- 59, 60
    NoiDungLyDoHetHan TEXT, VisaDate DATETIME DEFAULT '1900-01-01',                -- 61, 62
    PRIMARY KEY (ID),
    KEY IX_FOGuest_Parent (Parent),
    KEY IX_FOGuest_GuestName (GuestName),
    KEY IX_FOGuest_GUID (GUID),
    KEY IX_FOGuest_ParentGUID (ParentGUID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Columns 0..10 are what DATA_FOGuestPassport reads; ParentGuest/ParentGuestGUID are only written.
CREATE TABLE IF NOT EXISTS DATA_FOGuestPassport (
    ID INT NOT NULL AUTO_INCREMENT,
    GUID CHAR(36) NULL,
    Parent INT DEFAULT 0,
    ParentGUID CHAR(36) NULL,
    PassImage LONGBLOB NULL,
    GhiChu TEXT,
    PathOfImage VARCHAR(1000) DEFAULT '',
    NguoiDung INT DEFAULT 0,
    TGTN DATETIME NOT NULL DEFAULT '1900-01-01',
    NguoiDung2 INT DEFAULT 0,
    TGTN2 DATETIME NOT NULL DEFAULT '1900-01-01',
    ParentGuest INT DEFAULT 0,
    ParentGuestGUID CHAR(36) NULL,
    PRIMARY KEY (ID),
    KEY IX_FOGuestPassport_ParentGUID (ParentGUID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Look-ups by ID: BLIndex reads ID, Ten by name; BLMaTenParent reads ID, Parent, Ma, Ten, GhiChu.
CREATE TABLE IF NOT EXISTS DMUC_FOGuestTitle (ID INT NOT NULL AUTO_INCREMENT,
    Ten VARCHAR(255) NOT NULL DEFAULT '', PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;
CREATE TABLE IF NOT EXISTS DMUC_CHGuestLanguages (ID INT NOT NULL AUTO_INCREMENT,
    Ten VARCHAR(255) NOT NULL DEFAULT '', PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;
CREATE TABLE IF NOT EXISTS DMUC_CHCreditCardMadeBy (ID INT NOT NULL AUTO_INCREMENT,
    Ten VARCHAR(255) NOT NULL DEFAULT '', PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;
CREATE TABLE IF NOT EXISTS DMUC_FOGuestType (ID INT NOT NULL AUTO_INCREMENT,
    Ten VARCHAR(255) NOT NULL DEFAULT '', PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;
-- Ma of a country is the passport's three-letter code (ScanPassport_Get returns it).
CREATE TABLE IF NOT EXISTS DMUC_CHQuocGia (ID INT NOT NULL AUTO_INCREMENT, Parent INT NOT NULL DEFAULT 0,
    Ma VARCHAR(255) NOT NULL DEFAULT '', Ten VARCHAR(255) NOT NULL DEFAULT '', GhiChu VARCHAR(255) NULL,
    PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;
CREATE TABLE IF NOT EXISTS DMUC_FOGuestSource (ID INT NOT NULL AUTO_INCREMENT, Parent INT NOT NULL DEFAULT 0,
    Ma VARCHAR(255) NOT NULL DEFAULT '', Ten VARCHAR(255) NOT NULL DEFAULT '', GhiChu VARCHAR(255) NULL,
    PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

DELIMITER //

-- ---------------------------------------------------------------------------------------------
-- DATA_FOGuest (BFOGuest, BFOColGuest): every load returns the 63 columns above.
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS DATA_FOGuest_Load //
CREATE PROCEDURE DATA_FOGuest_Load(IN mvarID INT)
BEGIN
    SELECT * FROM DATA_FOGuest WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Load_GUID //
CREATE PROCEDURE DATA_FOGuest_Load_GUID(IN mvarGUID CHAR(36))
BEGIN
    SELECT * FROM DATA_FOGuest WHERE GUID = mvarGUID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Load_ParentGUID //
CREATE PROCEDURE DATA_FOGuest_Load_ParentGUID(IN mvarParentGUID CHAR(36))
BEGIN
    SELECT * FROM DATA_FOGuest WHERE ParentGUID = mvarParentGUID ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Load_All //
CREATE PROCEDURE DATA_FOGuest_Load_All()
BEGIN
    SELECT * FROM DATA_FOGuest ORDER BY GuestName, FistName, ID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Load_ByParent //
CREATE PROCEDURE DATA_FOGuest_Load_ByParent(IN mvarParent INT)
BEGIN
    SELECT * FROM DATA_FOGuest WHERE Parent = mvarParent ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Load_ByIDFix //
CREATE PROCEDURE DATA_FOGuest_Load_ByIDFix(IN mvarIDFix INT)
BEGIN
    SELECT * FROM DATA_FOGuest WHERE IDFix = mvarIDFix ORDER BY ID;
END //

-- The searches find the text anywhere in the column.
DROP PROCEDURE IF EXISTS DATA_FOGuest_Load_LikeName //
CREATE PROCEDURE DATA_FOGuest_Load_LikeName(IN mvarGuestName VARCHAR(255), IN mvarFistName VARCHAR(255))
BEGIN
    SELECT * FROM DATA_FOGuest
    WHERE GuestName LIKE CONCAT('%', mvarGuestName, '%') AND FistName LIKE CONCAT('%', mvarFistName, '%')
    ORDER BY GuestName, FistName, ID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Load_LikeGuestName //
CREATE PROCEDURE DATA_FOGuest_Load_LikeGuestName(IN mvarGuestName VARCHAR(255))
BEGIN
    SELECT * FROM DATA_FOGuest WHERE GuestName LIKE CONCAT('%', mvarGuestName, '%')
    ORDER BY GuestName, FistName, ID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Load_LikeFistName //
CREATE PROCEDURE DATA_FOGuest_Load_LikeFistName(IN mvarFistName VARCHAR(255))
BEGIN
    SELECT * FROM DATA_FOGuest WHERE FistName LIKE CONCAT('%', mvarFistName, '%')
    ORDER BY GuestName, FistName, ID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Load_LikePhone //
CREATE PROCEDURE DATA_FOGuest_Load_LikePhone(IN mvarPhone VARCHAR(255))
BEGIN
    SELECT * FROM DATA_FOGuest WHERE Phone LIKE CONCAT('%', mvarPhone, '%')
    ORDER BY GuestName, FistName, ID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Load_LikePassport //
CREATE PROCEDURE DATA_FOGuest_Load_LikePassport(IN mvarPassport VARCHAR(255))
BEGIN
    SELECT * FROM DATA_FOGuest WHERE Passport LIKE CONCAT('%', mvarPassport, '%')
    ORDER BY GuestName, FistName, ID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Load_LikeEmail //
CREATE PROCEDURE DATA_FOGuest_Load_LikeEmail(IN mvarEmail VARCHAR(255))
BEGIN
    SELECT * FROM DATA_FOGuest WHERE Zip LIKE CONCAT('%', mvarEmail, '%')
    ORDER BY GuestName, FistName, ID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Insert //
CREATE PROCEDURE DATA_FOGuest_Insert(INOUT mvarID INT,
    IN mvarParent INT, IN mvarGuestName VARCHAR(255), IN mvarFistName VARCHAR(255),
    IN mvarTitles INT, IN mvarAdress VARCHAR(255), IN mvarZip VARCHAR(255),
    IN mvarCity VARCHAR(255), IN mvarProfession VARCHAR(255), IN mvarNoOfGuest INT,
    IN mvarPhone VARCHAR(255), IN mvarLanguages INT, IN mvarCountry INT,
    IN mvarNationality VARCHAR(255), IN mvarAgent INT, IN mvarCompany INT, IN mvarSource INT,
    IN mvarGroupsGuest INT, IN mvarPrefLast TEXT, IN mvarComments TEXT,
    IN mvarPassport VARCHAR(255), IN mvarVisaNumber VARCHAR(255), IN mvarVisaExpDate DATETIME,
    IN mvarEntryPort VARCHAR(255), IN mvarEntryDate DATETIME, IN mvarADNumber VARCHAR(255),
    IN mvarCCNo VARCHAR(255), IN mvarCCExpDate DATETIME, IN mvarCCMadeBy INT,
    IN mvarDeposit DOUBLE, IN mvarTaxCode VARCHAR(255), IN mvarFlagType INT,
    IN mvarNguoiDung INT, IN mvarCapDo INT, IN mvarTGTN DATETIME, IN mvarGuestType INT,
    IN mvarBirthDay DATETIME, IN mvarBalance DOUBLE, IN mvarIDFix INT, IN mvarGUID CHAR(36),
    IN mvarParentGUID CHAR(36), IN mvarAccountCode VARCHAR(255), IN mvarPassportDate DATETIME,
    IN mvarKhachNN VARCHAR(255), IN mvarGioiTinh VARCHAR(255), IN mvarLoaiGiayTo VARCHAR(255),
    IN mvarNgheNghiep VARCHAR(255), IN mvarDanToc VARCHAR(255), IN mvarTonGiao VARCHAR(255),
    IN mvarMucDichLuuTru VARCHAR(255), IN mvarQuocGia_New VARCHAR(255),
    IN mvarTinh VARCHAR(255), IN mvarHuyen VARCHAR(255), IN mvarXa VARCHAR(255),
    IN mvarSoNhaDuong VARCHAR(255), IN mvarHanTamTru DATETIME, IN mvarGhiChu TEXT,
    IN mvarVietKieu VARCHAR(255), IN mvarLoaiThiThuc VARCHAR(255),
    IN mvarNoiCapThiThiThuc VARCHAR(255), IN mvarLyDoHetHanTamTru VARCHAR(255),
    IN mvarNoiDungLyDoHetHan TEXT, IN mvarVisaDate DATETIME)
BEGIN
    INSERT INTO DATA_FOGuest (
        Parent, GuestName, FistName, Titles, Adress, Zip, City, Profession, NoOfGuest, Phone,
        Languages, Country, Nationality, Agent, Company, Source, GroupsGuest, PrefLast, Comments,
        Passport, VisaNumber, VisaExpDate, EntryPort, EntryDate, ADNumber, CCNo, CCExpDate,
        CCMadeBy, Deposit, TaxCode, FlagType, NguoiDung, CapDo, TGTN, GuestType, BirthDay, Balance,
        IDFix, GUID, ParentGUID, AccountCode, PassportDate, KhachNN, GioiTinh, LoaiGiayTo,
        NgheNghiep, DanToc, TonGiao, MucDichLuuTru, QuocGia_New, Tinh, Huyen, Xa, SoNhaDuong,
        HanTamTru, GhiChu, VietKieu, LoaiThiThuc, NoiCapThiThiThuc, LyDoHetHanTamTru,
        NoiDungLyDoHetHan, VisaDate)
    VALUES (
        mvarParent, mvarGuestName, mvarFistName, mvarTitles, mvarAdress, mvarZip, mvarCity,
        mvarProfession, mvarNoOfGuest, mvarPhone, mvarLanguages, mvarCountry, mvarNationality,
        mvarAgent, mvarCompany, mvarSource, mvarGroupsGuest, mvarPrefLast, mvarComments,
        mvarPassport, mvarVisaNumber, mvarVisaExpDate, mvarEntryPort, mvarEntryDate, mvarADNumber,
        mvarCCNo, mvarCCExpDate, mvarCCMadeBy, mvarDeposit, mvarTaxCode, mvarFlagType,
        mvarNguoiDung, mvarCapDo, IFNULL(mvarTGTN, NOW()), mvarGuestType, mvarBirthDay, mvarBalance,
        mvarIDFix, mvarGUID, mvarParentGUID, mvarAccountCode, mvarPassportDate, mvarKhachNN,
        mvarGioiTinh, mvarLoaiGiayTo, mvarNgheNghiep, mvarDanToc, mvarTonGiao, mvarMucDichLuuTru,
        mvarQuocGia_New, mvarTinh, mvarHuyen, mvarXa, mvarSoNhaDuong, mvarHanTamTru, mvarGhiChu,
        mvarVietKieu, mvarLoaiThiThuc, mvarNoiCapThiThiThuc, mvarLyDoHetHanTamTru,
        mvarNoiDungLyDoHetHan, mvarVisaDate);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Update //
CREATE PROCEDURE DATA_FOGuest_Update(IN mvarID INT,
    IN mvarParent INT, IN mvarGuestName VARCHAR(255), IN mvarFistName VARCHAR(255),
    IN mvarTitles INT, IN mvarAdress VARCHAR(255), IN mvarZip VARCHAR(255),
    IN mvarCity VARCHAR(255), IN mvarProfession VARCHAR(255), IN mvarNoOfGuest INT,
    IN mvarPhone VARCHAR(255), IN mvarLanguages INT, IN mvarCountry INT,
    IN mvarNationality VARCHAR(255), IN mvarAgent INT, IN mvarCompany INT, IN mvarSource INT,
    IN mvarGroupsGuest INT, IN mvarPrefLast TEXT, IN mvarComments TEXT,
    IN mvarPassport VARCHAR(255), IN mvarVisaNumber VARCHAR(255), IN mvarVisaExpDate DATETIME,
    IN mvarEntryPort VARCHAR(255), IN mvarEntryDate DATETIME, IN mvarADNumber VARCHAR(255),
    IN mvarCCNo VARCHAR(255), IN mvarCCExpDate DATETIME, IN mvarCCMadeBy INT,
    IN mvarDeposit DOUBLE, IN mvarTaxCode VARCHAR(255), IN mvarFlagType INT,
    IN mvarNguoiDung INT, IN mvarCapDo INT, IN mvarTGTN DATETIME, IN mvarGuestType INT,
    IN mvarBirthDay DATETIME, IN mvarBalance DOUBLE, IN mvarIDFix INT, IN mvarGUID CHAR(36),
    IN mvarParentGUID CHAR(36), IN mvarAccountCode VARCHAR(255), IN mvarPassportDate DATETIME,
    IN mvarKhachNN VARCHAR(255), IN mvarGioiTinh VARCHAR(255), IN mvarLoaiGiayTo VARCHAR(255),
    IN mvarNgheNghiep VARCHAR(255), IN mvarDanToc VARCHAR(255), IN mvarTonGiao VARCHAR(255),
    IN mvarMucDichLuuTru VARCHAR(255), IN mvarQuocGia_New VARCHAR(255),
    IN mvarTinh VARCHAR(255), IN mvarHuyen VARCHAR(255), IN mvarXa VARCHAR(255),
    IN mvarSoNhaDuong VARCHAR(255), IN mvarHanTamTru DATETIME, IN mvarGhiChu TEXT,
    IN mvarVietKieu VARCHAR(255), IN mvarLoaiThiThuc VARCHAR(255),
    IN mvarNoiCapThiThiThuc VARCHAR(255), IN mvarLyDoHetHanTamTru VARCHAR(255),
    IN mvarNoiDungLyDoHetHan TEXT, IN mvarVisaDate DATETIME)
BEGIN
    UPDATE DATA_FOGuest SET
        Parent = mvarParent, GuestName = mvarGuestName, FistName = mvarFistName,
        Titles = mvarTitles, Adress = mvarAdress, Zip = mvarZip, City = mvarCity,
        Profession = mvarProfession, NoOfGuest = mvarNoOfGuest, Phone = mvarPhone,
        Languages = mvarLanguages, Country = mvarCountry, Nationality = mvarNationality,
        Agent = mvarAgent, Company = mvarCompany, Source = mvarSource,
        GroupsGuest = mvarGroupsGuest, PrefLast = mvarPrefLast, Comments = mvarComments,
        Passport = mvarPassport, VisaNumber = mvarVisaNumber, VisaExpDate = mvarVisaExpDate,
        EntryPort = mvarEntryPort, EntryDate = mvarEntryDate, ADNumber = mvarADNumber,
        CCNo = mvarCCNo, CCExpDate = mvarCCExpDate, CCMadeBy = mvarCCMadeBy,
        Deposit = mvarDeposit, TaxCode = mvarTaxCode, FlagType = mvarFlagType,
        NguoiDung = mvarNguoiDung, CapDo = mvarCapDo, TGTN = IFNULL(mvarTGTN, NOW()),
        GuestType = mvarGuestType, BirthDay = mvarBirthDay, Balance = mvarBalance,
        IDFix = mvarIDFix, GUID = mvarGUID, ParentGUID = mvarParentGUID,
        AccountCode = mvarAccountCode, PassportDate = mvarPassportDate, KhachNN = mvarKhachNN,
        GioiTinh = mvarGioiTinh, LoaiGiayTo = mvarLoaiGiayTo, NgheNghiep = mvarNgheNghiep,
        DanToc = mvarDanToc, TonGiao = mvarTonGiao, MucDichLuuTru = mvarMucDichLuuTru,
        QuocGia_New = mvarQuocGia_New, Tinh = mvarTinh, Huyen = mvarHuyen, Xa = mvarXa,
        SoNhaDuong = mvarSoNhaDuong, HanTamTru = mvarHanTamTru, GhiChu = mvarGhiChu,
        VietKieu = mvarVietKieu, LoaiThiThuc = mvarLoaiThiThuc,
        NoiCapThiThiThuc = mvarNoiCapThiThiThuc, LyDoHetHanTamTru = mvarLyDoHetHanTamTru,
        NoiDungLyDoHetHan = mvarNoiDungLyDoHetHan, VisaDate = mvarVisaDate
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Delete //
CREATE PROCEDURE DATA_FOGuest_Delete(IN mvarID INT)
BEGIN
    DELETE FROM DATA_FOGuest WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Delete_ByParent //
CREATE PROCEDURE DATA_FOGuest_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM DATA_FOGuest WHERE Parent = mvarParent;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_UpdateGroupsGuest //
CREATE PROCEDURE DATA_FOGuest_UpdateGroupsGuest(IN mvarID INT, IN mvarGroupsGuest INT)
BEGIN
    UPDATE DATA_FOGuest SET GroupsGuest = mvarGroupsGuest WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_GetMaxGroupsGuest //
CREATE PROCEDURE DATA_FOGuest_GetMaxGroupsGuest()
BEGIN
    SELECT CAST(MAX(GroupsGuest) AS INT) FROM DATA_FOGuest;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_LoadBalance //
CREATE PROCEDURE DATA_FOGuest_LoadBalance(IN mvarID INT)
BEGIN
    SELECT Balance FROM DATA_FOGuest WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_UpdateBalance //
CREATE PROCEDURE DATA_FOGuest_UpdateBalance(IN mvarID INT, IN mvarBalance DOUBLE)
BEGIN
    UPDATE DATA_FOGuest SET Balance = mvarBalance WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_UpdateIDFix //
CREATE PROCEDURE DATA_FOGuest_UpdateIDFix(IN mvarID INT, IN mvarIDFix DOUBLE)
BEGIN
    UPDATE DATA_FOGuest SET IDFix = mvarIDFix WHERE ID = mvarID;
END //

-- 0 when no guest has one yet (the code takes a NULL for an error).
DROP PROCEDURE IF EXISTS DATA_FOGuest_GetMaxIDFix //
CREATE PROCEDURE DATA_FOGuest_GetMaxIDFix()
BEGIN
    SELECT CAST(IFNULL(MAX(IDFix), 0) AS INT) FROM DATA_FOGuest;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuest_Update_ScanPasport //
CREATE PROCEDURE DATA_FOGuest_Update_ScanPasport(IN mvarID INT, IN mvarGuestName VARCHAR(255),
    IN mvarFistName VARCHAR(255), IN mvarCountry INT, IN mvarPassport VARCHAR(255),
    IN mvarBirthDay DATETIME, IN mvarPassportDate DATETIME, IN mvarGioiTinh VARCHAR(255))
BEGIN
    UPDATE DATA_FOGuest
    SET GuestName = mvarGuestName, FistName = mvarFistName, Country = mvarCountry,
        Passport = mvarPassport, BirthDay = mvarBirthDay, PassportDate = mvarPassportDate,
        GioiTinh = mvarGioiTinh
    WHERE ID = mvarID;
END //

-- ---------------------------------------------------------------------------------------------
-- BFOGuestReservation: the reservation's view of a DATA_FOGuest row (its TableName), 15 columns:
-- 0 ID, 1 Parent, 2 GuestName, 3 FistName, 4 Titles, 5 Adress, 6 City, 7 Phone, 8 Country,
-- 9 Agent, 10 Company, 11 Source, 12 GroupsGuest, 13 FlagType, 14 GuestType.
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS BFOGuestReservation_Load //
CREATE PROCEDURE BFOGuestReservation_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, GuestName, FistName, Titles, Adress, City, Phone, Country, Agent,
           Company, Source, GroupsGuest, FlagType, GuestType
    FROM DATA_FOGuest WHERE ID = mvarID;
END //

-- A new guest gets its keys as BFOGuest.Save gives them.
DROP PROCEDURE IF EXISTS BFOGuestReservation_Insert //
CREATE PROCEDURE BFOGuestReservation_Insert(INOUT mvarID INT, IN mvarParent INT,
    IN mvarGuestName VARCHAR(255), IN mvarFistName VARCHAR(255), IN mvarTitles INT,
    IN mvarAdress VARCHAR(255), IN mvarCity VARCHAR(255), IN mvarPhone VARCHAR(255),
    IN mvarCountry INT, IN mvarAgent INT, IN mvarCompany INT, IN mvarSource INT,
    IN mvarGroupsGuest INT, IN mvarFlagType INT, IN mvarGuestType INT)
BEGIN
    INSERT INTO DATA_FOGuest (Parent, GuestName, FistName, Titles, Adress, City, Phone, Country,
        Agent, Company, Source, GroupsGuest, FlagType, GuestType, GUID, ParentGUID)
    VALUES (mvarParent, mvarGuestName, mvarFistName, mvarTitles, mvarAdress, mvarCity, mvarPhone,
        mvarCountry, mvarAgent, mvarCompany, mvarSource, mvarGroupsGuest, mvarFlagType,
        mvarGuestType, UUID(), UUID());
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS BFOGuestReservation_Update //
CREATE PROCEDURE BFOGuestReservation_Update(IN mvarID INT, IN mvarParent INT,
    IN mvarGuestName VARCHAR(255), IN mvarFistName VARCHAR(255), IN mvarTitles INT,
    IN mvarAdress VARCHAR(255), IN mvarCity VARCHAR(255), IN mvarPhone VARCHAR(255),
    IN mvarCountry INT, IN mvarAgent INT, IN mvarCompany INT, IN mvarSource INT,
    IN mvarGroupsGuest INT, IN mvarFlagType INT, IN mvarGuestType INT)
BEGIN
    UPDATE DATA_FOGuest
    SET Parent = mvarParent, GuestName = mvarGuestName, FistName = mvarFistName,
        Titles = mvarTitles, Adress = mvarAdress, City = mvarCity, Phone = mvarPhone,
        Country = mvarCountry, Agent = mvarAgent, Company = mvarCompany, Source = mvarSource,
        GroupsGuest = mvarGroupsGuest, FlagType = mvarFlagType, GuestType = mvarGuestType
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BFOGuestReservation_Delete //
CREATE PROCEDURE BFOGuestReservation_Delete(IN mvarID INT)
BEGIN
    DELETE FROM DATA_FOGuest WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS BFOGuestReservation_Delete_ByParent //
CREATE PROCEDURE BFOGuestReservation_Delete_ByParent(IN mvarParent INT)
BEGIN
    DELETE FROM DATA_FOGuest WHERE Parent = mvarParent;
END //

-- ---------------------------------------------------------------------------------------------
-- DATA_FOGuestPassport: 0 ID, 1 GUID, 2 Parent, 3 ParentGUID, 4 PassImage, 5 GhiChu,
-- 6 PathOfImage, 7 NguoiDung, 8 TGTN, 9 NguoiDung2, 10 TGTN2
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS DATA_FOGuestPassport_Load //
CREATE PROCEDURE DATA_FOGuestPassport_Load(IN mvarID INT)
BEGIN
    SELECT ID, GUID, Parent, ParentGUID, PassImage, GhiChu, PathOfImage, NguoiDung, TGTN,
           NguoiDung2, TGTN2
    FROM DATA_FOGuestPassport WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuestPassport_Insert //
CREATE PROCEDURE DATA_FOGuestPassport_Insert(INOUT mvarID INT, IN mvarGUID CHAR(36),
    IN mvarParent INT, IN mvarParentGUID CHAR(36), IN mvarPassImage LONGBLOB, IN mvarGhiChu TEXT,
    IN mvarPathOfImage VARCHAR(1000), IN mvarNguoiDung INT, IN mvarTGTN DATETIME,
    IN mvarNguoiDung2 INT, IN mvarTGTN2 DATETIME, IN mvarParentGuest INT,
    IN mvarParentGuestGUID CHAR(36))
BEGIN
    INSERT INTO DATA_FOGuestPassport (GUID, Parent, ParentGUID, PassImage, GhiChu, PathOfImage,
        NguoiDung, TGTN, NguoiDung2, TGTN2, ParentGuest, ParentGuestGUID)
    VALUES (mvarGUID, mvarParent, mvarParentGUID, mvarPassImage, mvarGhiChu, mvarPathOfImage,
        mvarNguoiDung, mvarTGTN, mvarNguoiDung2, mvarTGTN2, mvarParentGuest, mvarParentGuestGUID);
    SET mvarID = LAST_INSERT_ID();
END //

DROP PROCEDURE IF EXISTS DATA_FOGuestPassport_Update //
CREATE PROCEDURE DATA_FOGuestPassport_Update(IN mvarID INT, IN mvarGUID CHAR(36),
    IN mvarParent INT, IN mvarParentGUID CHAR(36), IN mvarPassImage LONGBLOB, IN mvarGhiChu TEXT,
    IN mvarPathOfImage VARCHAR(1000), IN mvarNguoiDung INT, IN mvarTGTN DATETIME,
    IN mvarNguoiDung2 INT, IN mvarTGTN2 DATETIME, IN mvarParentGuest INT,
    IN mvarParentGuestGUID CHAR(36))
BEGIN
    UPDATE DATA_FOGuestPassport
    SET GUID = mvarGUID, Parent = mvarParent, ParentGUID = mvarParentGUID,
        PassImage = mvarPassImage, GhiChu = mvarGhiChu, PathOfImage = mvarPathOfImage,
        NguoiDung = mvarNguoiDung, TGTN = mvarTGTN, NguoiDung2 = mvarNguoiDung2,
        TGTN2 = mvarTGTN2, ParentGuest = mvarParentGuest, ParentGuestGUID = mvarParentGuestGUID
    WHERE ID = mvarID;
END //

DROP PROCEDURE IF EXISTS DATA_FOGuestPassport_Delete //
CREATE PROCEDURE DATA_FOGuestPassport_Delete(IN mvarID INT)
BEGIN
    DELETE FROM DATA_FOGuestPassport WHERE ID = mvarID;
END //

-- The code sends the record's own GUID: the records under it go.
DROP PROCEDURE IF EXISTS DATA_FOGuestPassport_Delete_ByParent //
CREATE PROCEDURE DATA_FOGuestPassport_Delete_ByParent(IN mvarGUID CHAR(36))
BEGIN
    DELETE FROM DATA_FOGuestPassport WHERE ParentGUID = mvarGUID;
END //

-- ---------------------------------------------------------------------------------------------
-- Look-ups: _Load by ID, _Load_All for the lists.
-- ---------------------------------------------------------------------------------------------
DROP PROCEDURE IF EXISTS DMUC_FOGuestTitle_Load //
CREATE PROCEDURE DMUC_FOGuestTitle_Load(IN mvarID INT)
BEGIN
    SELECT ID, Ten FROM DMUC_FOGuestTitle WHERE ID = mvarID;
END //
DROP PROCEDURE IF EXISTS DMUC_FOGuestTitle_Load_All //
CREATE PROCEDURE DMUC_FOGuestTitle_Load_All()
BEGIN
    SELECT ID, Ten FROM DMUC_FOGuestTitle ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHGuestLanguages_Load //
CREATE PROCEDURE DMUC_CHGuestLanguages_Load(IN mvarID INT)
BEGIN
    SELECT ID, Ten FROM DMUC_CHGuestLanguages WHERE ID = mvarID;
END //
DROP PROCEDURE IF EXISTS DMUC_CHGuestLanguages_Load_All //
CREATE PROCEDURE DMUC_CHGuestLanguages_Load_All()
BEGIN
    SELECT ID, Ten FROM DMUC_CHGuestLanguages ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHCreditCardMadeBy_Load //
CREATE PROCEDURE DMUC_CHCreditCardMadeBy_Load(IN mvarID INT)
BEGIN
    SELECT ID, Ten FROM DMUC_CHCreditCardMadeBy WHERE ID = mvarID;
END //
DROP PROCEDURE IF EXISTS DMUC_CHCreditCardMadeBy_Load_All //
CREATE PROCEDURE DMUC_CHCreditCardMadeBy_Load_All()
BEGIN
    SELECT ID, Ten FROM DMUC_CHCreditCardMadeBy ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS DMUC_FOGuestType_Load //
CREATE PROCEDURE DMUC_FOGuestType_Load(IN mvarID INT)
BEGIN
    SELECT ID, Ten FROM DMUC_FOGuestType WHERE ID = mvarID;
END //
DROP PROCEDURE IF EXISTS DMUC_FOGuestType_Load_All //
CREATE PROCEDURE DMUC_FOGuestType_Load_All()
BEGIN
    SELECT ID, Ten FROM DMUC_FOGuestType ORDER BY ID;
END //

DROP PROCEDURE IF EXISTS DMUC_CHQuocGia_Load //
CREATE PROCEDURE DMUC_CHQuocGia_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, Ma, Ten, GhiChu FROM DMUC_CHQuocGia WHERE ID = mvarID;
END //
DROP PROCEDURE IF EXISTS DMUC_CHQuocGia_Load_All //
CREATE PROCEDURE DMUC_CHQuocGia_Load_All()
BEGIN
    SELECT ID, Parent, Ma, Ten, GhiChu FROM DMUC_CHQuocGia ORDER BY Ten;
END //

DROP PROCEDURE IF EXISTS DMUC_FOGuestSource_Load //
CREATE PROCEDURE DMUC_FOGuestSource_Load(IN mvarID INT)
BEGIN
    SELECT ID, Parent, Ma, Ten, GhiChu FROM DMUC_FOGuestSource WHERE ID = mvarID;
END //
DROP PROCEDURE IF EXISTS DMUC_FOGuestSource_Load_All //
CREATE PROCEDURE DMUC_FOGuestSource_Load_All()
BEGIN
    SELECT ID, Parent, Ma, Ten, GhiChu FROM DMUC_FOGuestSource ORDER BY ID;
END //

DELIMITER ;

-- ---------------------------------------------------------------------------------------------
-- Seed rows of the look-ups (the reservation guest's dialog lists them).
-- ---------------------------------------------------------------------------------------------
INSERT IGNORE INTO DMUC_FOGuestTitle (ID, Ten) VALUES
    (1, 'Ông'), (2, 'Bà'), (3, 'Cô'), (4, 'Mr.'), (5, 'Mrs.'), (6, 'Ms.');

INSERT IGNORE INTO DMUC_CHGuestLanguages (ID, Ten) VALUES
    (1, 'Tiếng Việt'), (2, 'Tiếng Anh'), (3, 'Tiếng Pháp'), (4, 'Tiếng Trung'),
    (5, 'Tiếng Nhật'), (6, 'Tiếng Hàn');

INSERT IGNORE INTO DMUC_CHCreditCardMadeBy (ID, Ten) VALUES
    (1, 'Visa'), (2, 'MasterCard'), (3, 'American Express'), (4, 'JCB'), (5, 'Diners Club');

INSERT IGNORE INTO DMUC_FOGuestType (ID, Ten) VALUES
    (1, 'Khách lẻ'), (2, 'Khách đoàn'), (3, 'Khách công ty'), (4, 'Khách VIP');

INSERT IGNORE INTO DMUC_CHQuocGia (ID, Parent, Ma, Ten, GhiChu) VALUES
    (1, 0, 'VNM', 'Việt Nam', NULL), (2, 0, 'USA', 'Hoa Kỳ', NULL), (3, 0, 'GBR', 'Anh', NULL),
    (4, 0, 'FRA', 'Pháp', NULL), (5, 0, 'DEU', 'Đức', NULL), (6, 0, 'JPN', 'Nhật Bản', NULL),
    (7, 0, 'KOR', 'Hàn Quốc', NULL), (8, 0, 'CHN', 'Trung Quốc', NULL), (9, 0, 'AUS', 'Úc', NULL),
    (10, 0, 'RUS', 'Nga', NULL);

INSERT IGNORE INTO DMUC_FOGuestSource (ID, Parent, Ma, Ten, GhiChu) VALUES
    (1, 0, 'WALKIN', 'Khách vãng lai', NULL), (2, 0, 'PHONE', 'Điện thoại', NULL),
    (3, 0, 'EMAIL', 'E-mail', NULL), (4, 0, 'AGENT', 'Đại lý', NULL), (5, 0, 'WEB', 'Website', NULL);
