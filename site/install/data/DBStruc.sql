-- Tables and starting data of the site. The install wizard turns each batch separator into ";"
-- and sets the administrator's name and password.
CREATE TABLE TR_Config (
    [ConfigKey] NVARCHAR(100) NOT NULL PRIMARY KEY,
    [ConfigValue] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE TR_Language_List (
    [lang] NVARCHAR(10) NOT NULL PRIMARY KEY,
    [Description] NVARCHAR(100) NULL
)
GO
CREATE TABLE TR_Content_Table (
    [keyfield] INT IDENTITY(1,1) PRIMARY KEY,
    [page] NVARCHAR(100) NOT NULL,
    [lang] NVARCHAR(10) NOT NULL,
    [Title] NVARCHAR(255) NULL,
    [content] NVARCHAR(MAX) NULL,
    [content1] NVARCHAR(MAX) NULL,
    [content2] NVARCHAR(MAX) NULL,
    [content3] NVARCHAR(MAX) NULL,
    [template] NVARCHAR(255) NULL,
    [scope] NVARCHAR(10) NULL,
    [visible] NVARCHAR(1) NULL,
    [locked] NVARCHAR(1) NULL,
    [system] NVARCHAR(1) NULL,
    [Meta] NVARCHAR(MAX) NULL,
    [pp_BuyNow] NVARCHAR(1) NULL,
    [pp_AddCart] NVARCHAR(1) NULL,
    [pp_Checkout] NVARCHAR(1) NULL,
    [pp_ProductID] NVARCHAR(50) NULL
)
GO
CREATE TABLE TR_Navbar (
    [keyfield] INT IDENTITY(1,1) PRIMARY KEY,
    [ItemID] NVARCHAR(50) NOT NULL,
    [InnerHTML] NVARCHAR(255) NULL,
    [ParentID] NVARCHAR(50) NULL,
    [URL] NVARCHAR(255) NULL,
    [Target] NVARCHAR(50) NULL,
    [lang] NVARCHAR(10) NOT NULL,
    [visible] NVARCHAR(1) NULL,
    [locked] NVARCHAR(1) NULL
)
GO
CREATE TABLE TR_ProductList (
    [ProductID] INT IDENTITY(1,1) PRIMARY KEY,
    [ProductName] NVARCHAR(255) NULL,
    [ProductDescription] NVARCHAR(MAX) NULL,
    [Price] MONEY NULL,
    [Currency] NVARCHAR(3) NULL
)
GO
CREATE TABLE TR_UserList (
    [keyfield] INT IDENTITY(1,1) PRIMARY KEY,
    [username] NVARCHAR(50) NOT NULL,
    [password] NVARCHAR(100) NOT NULL,
    [Name] NVARCHAR(100) NULL,
    [Address] NVARCHAR(255) NULL,
    [Telephone] NVARCHAR(50) NULL,
    [Email] NVARCHAR(100) NULL,
    [Company] NVARCHAR(100) NULL,
    [Optional] NVARCHAR(255) NULL,
    [active] NVARCHAR(1) NOT NULL DEFAULT '1',
    [status] NVARCHAR(20) NOT NULL DEFAULT 'user'
)
GO
INSERT INTO TR_Language_List([lang], [Description]) VALUES ('en', 'English');
GO
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('DefaultLang', 'en');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('DefaultEmail', 'webmaster@example.com');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('FullName', 'Jane Sample');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('NewUsersAllowed', '1');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('User_System_Active', '1');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('SearchActive', '1');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('LanguageMenuVisible', '1');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('smtp_server', '127.0.0.1');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('smtp_user', '');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('smtp_pass', '');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('NavBar_Active', '1');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Navbar_bg_Colour', '#336699');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('NavBar_font_Colour', '#ffffff');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('NavBar_Vertical', '0');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('NavBar_RightToLeft', '0');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('NavBar_Font', 'Verdana');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('NavBar_ParentFont', 'Verdana');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('paypal_Username', 'seller@example.com');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('paypal_returnURL', 'http://localhost/Default.aspx?page=index');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('paypal_cancelledurl', 'http://localhost/Default.aspx?page=index');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('paypal_buynowimg', 'images/buynow.gif');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('paypal_cartimg', 'images/addtocart.gif');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('paypal_checkoutimg', 'images/checkout.gif');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_MaxThumbs', '12');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_ThumbnailsAcross', '4');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_ThumbnailMaxSize', '120');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_PhotoMaxSize', '600');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_NextPageCaption', 'Next Page');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_NextPageImageURL', '');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_PreviousPageCaption', 'Previous Page');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_PreviousPageImageURL', '');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_NextLinkCaption', 'Next');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_NextImageURL', '');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_PreviousImageCaption', 'Previous');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_PreviousImageURL', '');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_ReturnLinkCaption', 'Return to thumbnails');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_ReturnImageUrl', '');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_Template', '~/content_template.htm');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_DisplayFileName', 'False');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_PhotosOnly', 'False');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_PhotoNavigation', 'DisplayAsLinks');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_ThumbnailMaxSizeAspect', 'width');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_ThumbnailHAlign', 'center');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_ThumbnailVAlign', 'middle');
INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES ('Gallery_PhotoMaxSizeAspect', 'width');
GO
INSERT INTO TR_Content_Table([page], [lang], [Title], [content], [template], [scope], [visible], [locked], [system], [Meta], [pp_BuyNow], [pp_AddCart], [pp_Checkout], [pp_ProductID]) VALUES ('index', 'en', 'Welcome', '<p>Welcome to the site.</p>', '~/content_template.htm', '1', '1', '0', '0', '<meta name="description" content="Home page" />', '0', '0', '0', '');
INSERT INTO TR_Content_Table([page], [lang], [Title], [content], [template], [scope], [visible], [locked], [system], [Meta], [pp_BuyNow], [pp_AddCart], [pp_Checkout], [pp_ProductID]) VALUES ('Contact', 'en', 'Contact Us', '<p>Send us a message.</p>', '~/content_template.htm', '1', '1', '0', '0', '', '0', '0', '0', '');
INSERT INTO TR_Content_Table([page], [lang], [Title], [content], [content1], [template], [scope], [visible], [locked], [system], [Meta], [pp_BuyNow], [pp_AddCart], [pp_Checkout], [pp_ProductID]) VALUES ('signup', 'en', 'Sign Up', '<p>Register to see the members pages.</p>', '<p>New registrations are closed.</p>', '~/content_template.htm', '2', '1', '0', '1', '', '0', '0', '0', '');
INSERT INTO TR_Content_Table([page], [lang], [Title], [content], [template], [scope], [visible], [locked], [system], [Meta], [pp_BuyNow], [pp_AddCart], [pp_Checkout], [pp_ProductID]) VALUES ('sitemap', 'en', 'Site Map', '', '~/content_template.htm', '1', '1', '0', '1', '', '0', '0', '0', '');
INSERT INTO TR_Content_Table([page], [lang], [Title], [content], [template], [scope], [visible], [locked], [system], [Meta], [pp_BuyNow], [pp_AddCart], [pp_Checkout], [pp_ProductID]) VALUES ('Gallery_Config', 'en', 'Photo Gallery', '', '~/content_template.htm', '1', '1', '0', '1', '', '0', '0', '0', '');
INSERT INTO TR_Content_Table([page], [lang], [Title], [content], [template], [scope], [visible], [locked], [system], [Meta], [pp_BuyNow], [pp_AddCart], [pp_Checkout], [pp_ProductID]) VALUES ('message_sent', 'en', 'Message Sent', '<p>Thank you, your message was sent.</p>', '~/content_template.htm', '1', '1', '0', '1', '', '0', '0', '0', '');
GO
INSERT INTO TR_Navbar([ItemID], [InnerHTML], [ParentID], [URL], [Target], [lang], [visible], [locked]) VALUES ('home', 'Home', '', 'Default.aspx?page=index&lang=en', '', 'en', '1', '0');
INSERT INTO TR_Navbar([ItemID], [InnerHTML], [ParentID], [URL], [Target], [lang], [visible], [locked]) VALUES ('contact', 'Contact', '', 'contact.aspx?lang=en', '', 'en', '1', '0');
INSERT INTO TR_Navbar([ItemID], [InnerHTML], [ParentID], [URL], [Target], [lang], [visible], [locked]) VALUES ('subscribe', 'Subscribe', 'contact', 'subscribe.aspx?lang=en', '', 'en', '1', '0');
INSERT INTO TR_Navbar([ItemID], [InnerHTML], [ParentID], [URL], [Target], [lang], [visible], [locked]) VALUES ('signup', 'Sign Up', '', 'signup.aspx?lang=en', '', 'en', '1', '0');
INSERT INTO TR_Navbar([ItemID], [InnerHTML], [ParentID], [URL], [Target], [lang], [visible], [locked]) VALUES ('sitemap', 'Site Map', '', 'sitemap.aspx?lang=en', '', 'en', '1', '0');
GO
INSERT INTO TR_UserList([username], [password], [Name], [Email], [active], [status]) VALUES ('Jane Sample', 'ADMIN_PASSWORD_PLACEHOLDER', 'Jane Sample', 'webmaster@example.com', '1', 'admin');
GO
