-- The shop's database schema: tables, stored procedures and the rows a new shop starts with.
-- Stores 1, 2 and 3 are the Vietnamese, English and Chinese shops.

CREATE TABLE TblStores (
    Id int IDENTITY(1,1) PRIMARY KEY,
    Id_Supplier int NOT NULL DEFAULT 0,
    counter int NOT NULL DEFAULT 0,
    TopBanner nvarchar(255) NOT NULL DEFAULT 'N/A',
    MiddleBanner nvarchar(255) NOT NULL DEFAULT 'N/A',
    Footer nvarchar(255) NOT NULL DEFAULT 'N/A',
    introduce ntext NOT NULL DEFAULT '',
    content ntext NOT NULL DEFAULT '',
    email ntext NOT NULL DEFAULT '',
    email1 ntext NOT NULL DEFAULT '',
    url nvarchar(500) NOT NULL DEFAULT '',
    SpecialOffer bit NOT NULL DEFAULT 0,
    News bit NOT NULL DEFAULT 0,
    Agent bit NOT NULL DEFAULT 0,
    Service bit NOT NULL DEFAULT 0,
    Recuit bit NOT NULL DEFAULT 0,
    CounterInc bigint NOT NULL DEFAULT 0,
    ConRecuit ntext NOT NULL DEFAULT ''
)
GO

CREATE TABLE tblSupplier (
    Id int IDENTITY(1,1) PRIMARY KEY,
    email nvarchar(100) NOT NULL DEFAULT '',
    username nvarchar(50) NOT NULL DEFAULT '',
    password nvarchar(50) NOT NULL DEFAULT '',
    VietName nvarchar(255) NOT NULL DEFAULT '',
    Tel nvarchar(50) NOT NULL DEFAULT '',
    Address nvarchar(255) NOT NULL DEFAULT '',
    fax nvarchar(50) NOT NULL DEFAULT '',
    Url nvarchar(255) NOT NULL DEFAULT ''
)
GO

CREATE TABLE tblglobal (
    id int IDENTITY(1,1) PRIMARY KEY,
    id_parents int NOT NULL DEFAULT 0,
    id_store int NOT NULL DEFAULT 0,
    catetitle nvarchar(255) NOT NULL DEFAULT '',
    cateposition int NOT NULL DEFAULT 0,
    status int NOT NULL DEFAULT 0
)
GO

CREATE TABLE tblglobalnew (
    id int IDENTITY(1,1) PRIMARY KEY,
    id_parents int NOT NULL DEFAULT 0,
    id_store int NOT NULL DEFAULT 0,
    catetitle nvarchar(255) NOT NULL DEFAULT '',
    cateposition int NOT NULL DEFAULT 0,
    status int NOT NULL DEFAULT 0
)
GO

CREATE TABLE tblProType (
    id_status int NOT NULL,
    name nvarchar(100) NOT NULL DEFAULT '',
    type int NOT NULL DEFAULT 0
)
GO

CREATE TABLE TblProduct (
    Id int IDENTITY(1,1) PRIMARY KEY,
    Id_Global int NOT NULL DEFAULT 0,
    Id_Store int NOT NULL DEFAULT 0,
    Name nvarchar(255) NOT NULL DEFAULT '',
    Detail ntext NOT NULL DEFAULT '',
    ShortDetail ntext NOT NULL DEFAULT '',
    Image nvarchar(255) NOT NULL DEFAULT 'N/A',
    Code nvarchar(50) NOT NULL DEFAULT '',
    NewPrice money NOT NULL DEFAULT 0,
    UnitPrice nvarchar(10) NOT NULL DEFAULT 'VND',
    DateCreate datetime NOT NULL DEFAULT (getdate()),
    Status int NOT NULL DEFAULT 0,
    OldPrice money NOT NULL DEFAULT 0,
    Amount int NOT NULL DEFAULT 0,
    Quality int NOT NULL DEFAULT 0,
    SalePromotion money NOT NULL DEFAULT 0,
    ImageSalePromotion ntext NOT NULL DEFAULT '',
    level1 int NOT NULL DEFAULT 0,
    enable int NOT NULL DEFAULT 0
)
GO

CREATE TABLE TblImage (
    Id int IDENTITY(1,1) PRIMARY KEY,
    Id_Product int NOT NULL DEFAULT 0,
    ImageS nvarchar(255) NOT NULL DEFAULT 'N/A',
    ImageL nvarchar(255) NOT NULL DEFAULT 'N/A',
    Status int NOT NULL DEFAULT 0
)
GO

CREATE TABLE tblLogin (
    id int IDENTITY(1,1) PRIMARY KEY,
    name nvarchar(50) NOT NULL DEFAULT '',
    password nvarchar(50) NOT NULL DEFAULT '',
    session nvarchar(100) NOT NULL DEFAULT '',
    language int NOT NULL DEFAULT 1
)
GO

CREATE TABLE tblDownload (
    id int IDENTITY(1,1) PRIMARY KEY,
    id_store int NOT NULL DEFAULT 0,
    title nvarchar(255) NOT NULL DEFAULT '',
    [file] nvarchar(255) NOT NULL DEFAULT ''
)
GO

CREATE TABLE tblOthers (
    id int IDENTITY(1,1) PRIMARY KEY,
    id_store int NOT NULL DEFAULT 0,
    title nvarchar(255) NOT NULL DEFAULT '',
    content ntext NOT NULL DEFAULT '',
    status int NOT NULL DEFAULT 0,
    position int NOT NULL DEFAULT 0
)
GO

CREATE TABLE tblOthers_images (
    id int IDENTITY(1,1) PRIMARY KEY,
    id_others int NOT NULL DEFAULT 0,
    images nvarchar(255) NOT NULL DEFAULT '',
    title nvarchar(255) NOT NULL DEFAULT ''
)
GO

CREATE TABLE tblcontactshoppingcard (
    id int IDENTITY(1,1) PRIMARY KEY,
    id_store int NOT NULL DEFAULT 0,
    name nvarchar(255) NOT NULL DEFAULT '',
    address nvarchar(255) NOT NULL DEFAULT '',
    tel nvarchar(255) NOT NULL DEFAULT '',
    cellphone nvarchar(255) NOT NULL DEFAULT '',
    mail nvarchar(255) NOT NULL DEFAULT '',
    message ntext NOT NULL DEFAULT '',
    datecard datetime NOT NULL DEFAULT (getdate())
)
GO

CREATE TABLE tblshoppingcard (
    id int IDENTITY(1,1) PRIMARY KEY,
    id_contact int NOT NULL DEFAULT 0,
    name ntext NOT NULL DEFAULT '',
    count int NOT NULL DEFAULT 0,
    totalmoney nvarchar(50) NOT NULL DEFAULT ''
)
GO

CREATE TABLE tblLeftRight (
    id int IDENTITY(1,1) PRIMARY KEY,
    id_store int NOT NULL DEFAULT 0,
    LR int NOT NULL DEFAULT 0,
    position int NOT NULL DEFAULT 0,
    url nvarchar(255) NOT NULL DEFAULT '',
    imagetext nvarchar(255) NOT NULL DEFAULT '',
    status int NOT NULL DEFAULT 0
)
GO

CREATE TABLE tblLink (
    id int IDENTITY(1,1) PRIMARY KEY,
    id_store int NOT NULL DEFAULT 0,
    Status int NOT NULL DEFAULT 0,
    name nvarchar(255) NOT NULL DEFAULT '',
    url nvarchar(255) NOT NULL DEFAULT '',
    image nvarchar(255) NOT NULL DEFAULT 'N/A',
    typelink int NOT NULL DEFAULT 0,
    position int NOT NULL DEFAULT 0
)
GO

CREATE TABLE tblnew (
    id int IDENTITY(1,1) PRIMARY KEY,
    id_store int NOT NULL DEFAULT 0,
    Name nvarchar(255) NOT NULL DEFAULT '',
    Detail ntext NOT NULL DEFAULT '',
    Image nvarchar(255) NOT NULL DEFAULT 'N/A',
    DateCreate datetime NOT NULL DEFAULT (getdate()),
    ShortDetail ntext NOT NULL DEFAULT '',
    level int NOT NULL DEFAULT 0,
    Status int NOT NULL DEFAULT 0
)
GO

CREATE TABLE tblMUSIC (
    id int IDENTITY(1,1) PRIMARY KEY,
    id_store int NOT NULL DEFAULT 0,
    title nvarchar(255) NOT NULL DEFAULT '',
    [file] nvarchar(255) NOT NULL DEFAULT ''
)
GO

CREATE TABLE tblBDS (
    id int IDENTITY(1,1) PRIMARY KEY,
    txt1 nvarchar(255) NOT NULL DEFAULT '',
    txt2 nvarchar(255) NOT NULL DEFAULT '',
    txt3 nvarchar(255) NOT NULL DEFAULT '',
    txt4 nvarchar(255) NOT NULL DEFAULT '',
    txt5 nvarchar(255) NOT NULL DEFAULT '',
    txt6 nvarchar(255) NOT NULL DEFAULT '',
    txt7 nvarchar(255) NOT NULL DEFAULT '',
    txt8 nvarchar(255) NOT NULL DEFAULT '',
    txt9 ntext NOT NULL DEFAULT '',
    status int NOT NULL DEFAULT 0,
    datecreate datetime NOT NULL DEFAULT (getdate())
)
GO

CREATE TABLE tblqc (
    id int IDENTITY(1,1) PRIMARY KEY,
    url nvarchar(255) NOT NULL DEFAULT '',
    image nvarchar(255) NOT NULL DEFAULT 'N/A'
)
GO

CREATE TABLE tblcategorystore (
    id_global int NOT NULL DEFAULT 0
)
GO

CREATE TABLE TblContact (
    Id int IDENTITY(1,1) PRIMARY KEY,
    Id_Store int NOT NULL DEFAULT 0,
    Name nvarchar(70) NOT NULL DEFAULT '',
    Address nvarchar(70) NOT NULL DEFAULT '',
    Tel nvarchar(50) NOT NULL DEFAULT '',
    Cellphone nvarchar(50) NOT NULL DEFAULT 'N/A',
    Fax nvarchar(50) NOT NULL DEFAULT 'N/A',
    Message ntext NOT NULL DEFAULT '',
    Datecreate nvarchar(50) NOT NULL DEFAULT (getdate()),
    Mail nvarchar(50) NOT NULL DEFAULT '',
    data1 ntext NOT NULL DEFAULT ''
)
GO

CREATE TABLE tblKHonline (
    Id_Store int NOT NULL DEFAULT 0,
    Time_Online int NOT NULL DEFAULT 0,
    IP_online nvarchar(50) NOT NULL DEFAULT ''
)
GO

CREATE TABLE tblCounterKH (
    Id_Store int NOT NULL DEFAULT 0,
    IPAccess varchar(15) NOT NULL DEFAULT '',
    CountAccess int NOT NULL DEFAULT 0,
    DateAccess datetime NOT NULL DEFAULT (getdate())
)
GO

CREATE PROCEDURE dvt_AddBDS
    @txt1 nvarchar(255),
    @txt2 nvarchar(255),
    @txt3 nvarchar(255),
    @txt4 nvarchar(255),
    @txt5 nvarchar(255),
    @txt6 nvarchar(255),
    @txt7 nvarchar(255),
    @txt8 nvarchar(255),
    @txt9 ntext,
    @status int
AS
BEGIN
    INSERT INTO tblBDS (txt1, txt2, txt3, txt4, txt5, txt6, txt7, txt8, txt9, status, datecreate)
    VALUES (@txt1, @txt2, @txt3, @txt4, @txt5, @txt6, @txt7, @txt8, @txt9, @status, GETDATE())
END
GO

CREATE PROCEDURE dvt_AddContactShoppingCard
    @Name nvarchar(255),
    @Address nvarchar(255),
    @Tel nvarchar(255),
    @Cellphone nvarchar(255),
    @Mail nvarchar(255),
    @Message ntext,
    @DateCard datetime
AS
BEGIN
    INSERT INTO tblcontactshoppingcard (name, address, tel, cellphone, mail, message, datecard)
    VALUES (@Name, @Address, @Tel, @Cellphone, @Mail, @Message, @DateCard)
END
GO

CREATE PROCEDURE dvt_AddEditDownload
    @id int,
    @id_store int,
    @title nvarchar(255),
    @file nvarchar(255)
AS
BEGIN
    IF @id = 0
    BEGIN
        INSERT INTO tblDownload (id_store, title, [file]) VALUES (@id_store, @title, @file)
    END
    ELSE
    BEGIN
        UPDATE tblDownload SET title = @title, [file] = @file WHERE id = @id
    END
END
GO

CREATE PROCEDURE dvt_AddEditImageCustomer
    @id int,
    @id_others int,
    @title nvarchar(255),
    @images nvarchar(255)
AS
BEGIN
    IF @id = 0
    BEGIN
        INSERT INTO tblOthers_images (id_others, images, title) VALUES (@id_others, @images, @title)
    END
    ELSE
    BEGIN
        UPDATE tblOthers_images SET id_others = @id_others, images = @images, title = @title WHERE id = @id
    END
END
GO

CREATE PROCEDURE dvt_AddEditLeftRight
    @Id int,
    @Id_store int,
    @url nvarchar(255),
    @imagetext nvarchar(255),
    @position int,
    @status int,
    @LR int
AS
BEGIN
    IF @Id = 0
    BEGIN
        INSERT INTO tblLeftRight (id_store, LR, position, url, imagetext, status)
        VALUES (@Id_store, @LR, @position, @url, @imagetext, @status)
    END
    ELSE
    BEGIN
        UPDATE tblLeftRight SET LR = @LR, position = @position, url = @url, imagetext = @imagetext, status = @status
        WHERE id = @Id
    END
END
GO

CREATE PROCEDURE dvt_AddEditLink
    @id int,
    @id_store int,
    @name nvarchar(255),
    @url nvarchar(255),
    @image nvarchar(255),
    @status int,
    @typelink int,
    @position int
AS
BEGIN
    IF @id = 0
    BEGIN
        INSERT INTO tblLink (id_store, Status, name, url, image, typelink, position)
        VALUES (@id_store, @status, @name, @url, @image, @typelink, @position)
    END
    ELSE
    BEGIN
        UPDATE tblLink SET Status = @status, name = @name, url = @url, image = @image, typelink = @typelink, position = @position
        WHERE id = @id
    END
END
GO

CREATE PROCEDURE dvt_AddEditMUSIC
    @id int,
    @id_store int,
    @title nvarchar(255),
    @file nvarchar(255)
AS
BEGIN
    IF @id = 0
    BEGIN
        INSERT INTO tblMUSIC (id_store, title, [file]) VALUES (@id_store, @title, @file)
    END
    ELSE
    BEGIN
        UPDATE tblMUSIC SET title = @title, [file] = @file WHERE id = @id
    END
END
GO

CREATE PROCEDURE dvt_AddEditOthers
    @Id int,
    @Id_store int,
    @Title nvarchar(255),
    @Content ntext,
    @Status int,
    @Position int
AS
BEGIN
    IF @Id = 0
    BEGIN
        INSERT INTO tblOthers (id_store, title, content, status, position)
        VALUES (@Id_store, @Title, @Content, @Status, @Position)
    END
    ELSE
    BEGIN
        UPDATE tblOthers SET title = @Title, content = @Content, status = @Status, position = @Position
        WHERE id = @Id
    END
END
GO

CREATE PROCEDURE dvt_AddEditOthers1
    @id int,
    @id_store int,
    @title nvarchar(255),
    @content ntext,
    @status int,
    @position int
AS
BEGIN
    IF @id = 0
    BEGIN
        INSERT INTO tblOthers (id_store, title, content, status, position)
        VALUES (@id_store, @title, @content, @status, @position)
    END
    ELSE
    BEGIN
        UPDATE tblOthers SET title = @title, content = @content, status = @status, position = @position
        WHERE id = @id
    END
END
GO

CREATE PROCEDURE dvt_AddEditProduct
    @id int,
    @id_global int,
    @OldPrice money,
    @NewPrice money,
    @Amount int,
    @Quality int,
    @SalePromotion money,
    @Name nvarchar(255),
    @Detail ntext,
    @Image nvarchar(255),
    @Code nvarchar(50),
    @UnitPrice nvarchar(10),
    @ImageSalePromotion ntext,
    @DateCreate datetime,
    @ShortDetail ntext,
    @level1 int,
    @Status int,
    @enable int
AS
BEGIN
    DECLARE @id_store int
    SET @id_store = 0
    SELECT @id_store = id_store FROM tblglobal WHERE id = @id_global
    IF @id = 0
    BEGIN
        INSERT INTO TblProduct (Id_Global, Id_Store, Name, Detail, ShortDetail, Image, Code, NewPrice, UnitPrice,
            DateCreate, Status, OldPrice, Amount, Quality, SalePromotion, ImageSalePromotion, level1, enable)
        VALUES (@id_global, @id_store, @Name, @Detail, @ShortDetail, @Image, @Code, @NewPrice, @UnitPrice,
            @DateCreate, @Status, @OldPrice, @Amount, @Quality, @SalePromotion, @ImageSalePromotion, @level1, @enable)
    END
    ELSE
    BEGIN
        IF @Image = N'N/A'
        BEGIN
            SELECT @Image = Image FROM TblProduct WHERE Id = @id
        END
        UPDATE TblProduct SET Id_Global = @id_global, Id_Store = @id_store, Name = @Name, Detail = @Detail,
            ShortDetail = @ShortDetail, Image = @Image, Code = @Code, NewPrice = @NewPrice, UnitPrice = @UnitPrice,
            DateCreate = @DateCreate, Status = @Status, OldPrice = @OldPrice, Amount = @Amount, Quality = @Quality,
            SalePromotion = @SalePromotion, ImageSalePromotion = @ImageSalePromotion, level1 = @level1, enable = @enable
        WHERE Id = @id
    END
END
GO

CREATE PROCEDURE dvt_AddKHonline
    @Id_Store int,
    @Time_Online int,
    @IP_online nvarchar(50)
AS
BEGIN
    INSERT INTO tblKHonline (Id_Store, Time_Online, IP_online) VALUES (@Id_Store, @Time_Online, @IP_online)
END
GO

CREATE PROCEDURE dvt_AddShoppingCard
    @Id_contact int,
    @Name ntext,
    @count int,
    @TotalMoney nvarchar(50)
AS
BEGIN
    INSERT INTO tblshoppingcard (id_contact, name, count, totalmoney) VALUES (@Id_contact, @Name, @count, @TotalMoney)
END
GO

CREATE PROCEDURE dvt_CheckKHonline
    @Id_Stores int,
    @Time_Online bigint
AS
BEGIN
    SELECT Id_Store, Time_Online, IP_online FROM tblKHonline
    WHERE Id_Store = @Id_Stores AND Time_Online = @Time_Online
END
GO

CREATE PROCEDURE dvt_CounterCustomer
    @Id_Stores int
AS
BEGIN
    SELECT CounterInc, CAST(1 AS bit) AS Counter FROM TblStores WHERE Id = @Id_Stores
END
GO

CREATE PROCEDURE dvt_DeleteKHonline
    @Time_OnlineStart int,
    @Time_OnlineEnd int
AS
BEGIN
    DELETE FROM tblKHonline WHERE Time_Online < @Time_OnlineStart OR Time_Online > @Time_OnlineEnd
END
GO

CREATE PROCEDURE dvt_EditKHonline
    @Id_Store int,
    @Time_OnlineNew int,
    @Time_Online int,
    @IP_online nvarchar(50)
AS
BEGIN
    UPDATE tblKHonline SET Time_Online = @Time_OnlineNew
    WHERE Id_Store = @Id_Store AND Time_Online = @Time_Online AND IP_online = @IP_online
END
GO

CREATE PROCEDURE dvt_GetCounterKH
    @Id_Stores int,
    @IPAccess varchar(15)
AS
BEGIN
    SELECT Id_Store, IPAccess, CountAccess, DateAccess FROM tblCounterKH
    WHERE Id_Store = @Id_Stores AND IPAccess = @IPAccess
END
GO

CREATE PROCEDURE dvt_GetKHonline
    @Id_Stores int
AS
BEGIN
    SELECT Id_Store, Time_Online, IP_online FROM tblKHonline WHERE Id_Store = @Id_Stores
END
GO

CREATE PROCEDURE dvt_InsertCounterKH
    @Id_Stores int,
    @IPAccess varchar(15),
    @Counter int,
    @DateAccess datetime
AS
BEGIN
    INSERT INTO tblCounterKH (Id_Store, IPAccess, CountAccess, DateAccess) VALUES (@Id_Stores, @IPAccess, @Counter, @DateAccess)
END
GO

CREATE PROCEDURE dvt_LoadBannerTop
    @Id_Stores int
AS
BEGIN
    SELECT Id, TopBanner, url FROM TblStores WHERE Id = @Id_Stores
END
GO

CREATE PROCEDURE dvt_LoadChiTietTT
    @Id int
AS
BEGIN
    SELECT * FROM tblnew WHERE id = @Id
END
GO

CREATE PROCEDURE dvt_LoadDSSP
    @Id_Store int = 0,
    @Id_Global int = 0
AS
BEGIN
    SELECT * FROM TblProduct
    WHERE (@Id_Global = 0 OR Id_Global = @Id_Global) AND (@Id_Store = 0 OR Id_Store = @Id_Store)
    ORDER BY level1 DESC, Id DESC
END
GO

CREATE PROCEDURE dvt_LoadDanhMucSanPham
    @Id_Stores int
AS
BEGIN
    SELECT * FROM tblglobal WHERE id_store = @Id_Stores ORDER BY cateposition DESC
END
GO

CREATE PROCEDURE dvt_LoadLargeImage
    @Id int
AS
BEGIN
    SELECT i.Id, i.Id_Product, i.ImageS, i.ImageL, p.Id_Store
    FROM TblImage AS i INNER JOIN TblProduct AS p ON p.Id = i.Id_Product
    WHERE i.Id_Product = @Id
    ORDER BY i.Id
END
GO

CREATE PROCEDURE dvt_LoadMenuTop
    @Id_Stores int
AS
BEGIN
    SELECT SpecialOffer, News, Agent, Service, Recuit FROM TblStores WHERE Id = @Id_Stores
END
GO

CREATE PROCEDURE dvt_LoadNameSupplier
    @Id_Stores int
AS
BEGIN
    SELECT s.VietName FROM tblSupplier AS s INNER JOIN TblStores AS t ON s.Id = t.Id_Supplier
    WHERE t.Id = @Id_Stores
END
GO

CREATE PROCEDURE dvt_LoadNew
    @Id_store int
AS
BEGIN
    SELECT id, id_store, Name, Image, ShortDetail, CONVERT(nvarchar(10), DateCreate, 103) AS DatePost
    FROM tblnew WHERE id_store = @Id_store
    ORDER BY id DESC
END
GO

CREATE PROCEDURE dvt_LoadNews
    @Id_Stores int
AS
BEGIN
    SELECT id, id_store, Name AS Title, ShortDetail AS ShortContent, Detail AS Content,
        CONVERT(nvarchar(10), DateCreate, 103) AS PostTime, Image
    FROM tblnew WHERE id_store = @Id_Stores
    ORDER BY id DESC
END
GO

CREATE PROCEDURE dvt_LoadPartner
    @Id_Stores int
AS
BEGIN
    SELECT id, id_store, name, url, image FROM tblLink WHERE id_store = @Id_Stores ORDER BY id DESC
END
GO

CREATE PROCEDURE dvt_LoadSanPham
    @Id_Stores int
AS
BEGIN
    SELECT p.*, p.Id_Global AS idGlobal FROM TblProduct AS p
    WHERE p.Id_Store = @Id_Stores AND p.Status = 1
    ORDER BY p.Id DESC
END
GO

CREATE PROCEDURE dvt_LoadSanPham1
    @Id int
AS
BEGIN
    SELECT p.*, ISNULL((SELECT TOP 1 i.ImageL FROM TblImage AS i WHERE i.Id_Product = p.Id ORDER BY i.Id), N'N/A') AS img
    FROM TblProduct AS p WHERE p.Id = @Id
END
GO

CREATE PROCEDURE dvt_LoadSanPham3
    @Id_Global int = 0,
    @Id_Stores int = 0
AS
BEGIN
    SELECT p.*, p.Id_Global AS idGlobal FROM TblProduct AS p
    WHERE p.Id_Global = @Id_Global AND (@Id_Stores = 0 OR p.Id_Store = @Id_Stores)
    ORDER BY p.level1 DESC, p.Id DESC
END
GO

CREATE PROCEDURE dvt_LoadSmallImage
    @Id int
AS
BEGIN
    SELECT i.Id, i.Id_Product, i.ImageS, i.ImageL, p.Id_Store
    FROM TblImage AS i INNER JOIN TblProduct AS p ON p.Id = i.Id_Product
    WHERE i.Id_Product = @Id
    ORDER BY i.Id
END
GO

CREATE PROCEDURE dvt_LoadTT
    @id_store int
AS
BEGIN
    SELECT id, Name, CONVERT(nvarchar(10), DateCreate, 103) AS PostTime
    FROM tblnew WHERE id_store = @id_store
    ORDER BY id DESC
END
GO

CREATE PROCEDURE dvt_LoadTTKH
    @Id_Stores int
AS
BEGIN
    SELECT s.* FROM tblSupplier AS s INNER JOIN TblStores AS t ON s.Id = t.Id_Supplier
    WHERE t.Id = @Id_Stores
END
GO

CREATE PROCEDURE dvt_LoadTTTD
    @Id_Stores int
AS
BEGIN
    SELECT Id, ConRecuit FROM TblStores WHERE Id = @Id_Stores
END
GO

CREATE PROCEDURE dvt_Login
    @id int,
    @name nvarchar(50),
    @password nvarchar(50)
AS
BEGIN
    IF @id = -1
    BEGIN
        SELECT * FROM tblLogin WHERE name = @name AND password = @password
    END
    ELSE
    BEGIN
        IF @id = 0
        BEGIN
            INSERT INTO tblLogin (name, password, session, language) VALUES (@name, @password, N'', 1)
        END
        ELSE
        BEGIN
            UPDATE tblLogin SET name = @name, password = @password WHERE id = @id
        END
    END
END
GO

CREATE PROCEDURE dvt_UpdateCounterCustomer
    @Id_Stores int,
    @CounterInc bigint
AS
BEGIN
    UPDATE TblStores SET CounterInc = @CounterInc WHERE Id = @Id_Stores
END
GO

CREATE PROCEDURE dvt_UpdateCounterKH
    @Id_Stores int,
    @IPAccess varchar(15),
    @CountAccess int
AS
BEGIN
    UPDATE tblCounterKH SET CountAccess = @CountAccess, DateAccess = GETDATE()
    WHERE Id_Store = @Id_Stores AND IPAccess = @IPAccess
END
GO

CREATE PROCEDURE dvt_UpdateIntroduce
    @Id int,
    @Introduce ntext
AS
BEGIN
    UPDATE TblStores SET introduce = @Introduce WHERE Id = @Id
END
GO

CREATE PROCEDURE dvt_UpdateOnline
    @id int,
    @email ntext,
    @email1 ntext
AS
BEGIN
    UPDATE TblStores SET email = @email, email1 = @email1 WHERE Id = @id
END
GO

CREATE PROCEDURE dvt_danhmuc
    @id int,
    @catetitle nvarchar(255),
    @cateposition int,
    @status int,
    @id_store int
AS
BEGIN
    IF @id = 0
    BEGIN
        INSERT INTO tblglobal (id_parents, id_store, catetitle, cateposition, status)
        VALUES (0, @id_store, @catetitle, @cateposition, @status)
    END
    ELSE
    BEGIN
        UPDATE tblglobal SET catetitle = @catetitle, cateposition = @cateposition, status = @status WHERE id = @id
    END
END
GO

CREATE PROCEDURE dvt_danhmucTT
    @id int,
    @catetitle nvarchar(255),
    @cateposition int,
    @status int,
    @id_store int
AS
BEGIN
    IF @id = 0
    BEGIN
        INSERT INTO tblglobalnew (id_parents, id_store, catetitle, cateposition, status)
        VALUES (0, @id_store, @catetitle, @cateposition, @status)
    END
    ELSE
    BEGIN
        UPDATE tblglobalnew SET catetitle = @catetitle, cateposition = @cateposition, status = @status WHERE id = @id
    END
END
GO

CREATE PROCEDURE dvt_danhmuccon
    @id int,
    @id_parents int,
    @catetitle nvarchar(255),
    @cateposition int,
    @status int,
    @id_store int
AS
BEGIN
    IF @id = 0
    BEGIN
        INSERT INTO tblglobal (id_parents, id_store, catetitle, cateposition, status)
        VALUES (@id_parents, @id_store, @catetitle, @cateposition, @status)
    END
    ELSE
    BEGIN
        UPDATE tblglobal SET id_parents = @id_parents, catetitle = @catetitle, cateposition = @cateposition, status = @status
        WHERE id = @id
    END
END
GO

CREATE PROCEDURE dvt_quangcao
    @id int,
    @url nvarchar(255),
    @image nvarchar(255)
AS
BEGIN
    IF @id = 0
    BEGIN
        INSERT INTO tblqc (url, image) VALUES (@url, @image)
    END
    ELSE
    BEGIN
        IF @image = N'N/A'
        BEGIN
            SELECT @image = image FROM tblqc WHERE id = @id
        END
        UPDATE tblqc SET url = @url, image = @image WHERE id = @id
    END
END
GO

CREATE PROCEDURE obvodex_AddEditNew
    @id int,
    @id_store int,
    @Name nvarchar(255),
    @Detail ntext,
    @Image nvarchar(255),
    @DateCreate datetime,
    @ShortDetail ntext,
    @level int,
    @Status int
AS
BEGIN
    IF @id = 0
    BEGIN
        INSERT INTO tblnew (id_store, Name, Detail, Image, DateCreate, ShortDetail, level, Status)
        VALUES (@id_store, @Name, @Detail, @Image, @DateCreate, @ShortDetail, @level, @Status)
    END
    ELSE
    BEGIN
        IF @Image = N'N/A'
        BEGIN
            SELECT @Image = Image FROM tblnew WHERE id = @id
        END
        UPDATE tblnew SET Name = @Name, Detail = @Detail, Image = @Image, DateCreate = @DateCreate,
            ShortDetail = @ShortDetail, level = @level, Status = @Status
        WHERE id = @id
    END
END
GO

INSERT INTO TblStores (counter, TopBanner, MiddleBanner, Footer) VALUES (0, N'N/A', N'N/A', N'N/A')
INSERT INTO TblStores (counter, TopBanner, MiddleBanner, Footer) VALUES (0, N'N/A', N'N/A', N'N/A')
INSERT INTO TblStores (counter, TopBanner, MiddleBanner, Footer) VALUES (0, N'N/A', N'N/A', N'N/A')
GO

INSERT INTO tblProType (id_status, name, type) VALUES (1, N'Sản phẩm mới', 1)
INSERT INTO tblProType (id_status, name, type) VALUES (7, N'Sản phẩm bán chạy', 1)
INSERT INTO tblProType (id_status, name, type) VALUES (6, N'Sản phẩm nổi bật', 2)
INSERT INTO tblProType (id_status, name, type) VALUES (9, N'Bài viết', 2)
INSERT INTO tblProType (id_status, name, type) VALUES (-1, N'Hình ảnh', 2)
INSERT INTO tblProType (id_status, name, type) VALUES (-2, N'Thông tin', 2)
INSERT INTO tblProType (id_status, name, type) VALUES (-3, N'Video', 3)
GO

INSERT INTO tblLogin (name, password, session, language) VALUES (N'admin', N'admin123', N'', 1)
GO
