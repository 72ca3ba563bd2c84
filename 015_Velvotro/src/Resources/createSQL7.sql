/* Base schema of a Velvotro database. Statements end with a semicolon and are run one by one, each
   line joined to the next without a line break. For MySQL the creator writes longblob for image
   and longtext for ntext. */
CREATE TABLE Users (
  UserGUID varchar(50) NOT NULL,
  UserLogon varchar(50) NULL,
  UserPassword varchar(50) NULL,
  UserFullname varchar(50) NULL,
  UserDeleted int NOT NULL DEFAULT 0,
  UserGuarantyStamp varchar(50) NULL,
  UserSecurityLevel int NULL,
  PRIMARY KEY (UserGUID)
);
CREATE TABLE Projects (
  ProjectGUID varchar(50) NOT NULL,
  InternetShared int NOT NULL DEFAULT 0,
  ApplicationName varchar(50) NULL,
  PRIMARY KEY (ProjectGUID)
);
CREATE TABLE ProjectUsers (
  ProjectGUID varchar(50) NOT NULL,
  UserGUID varchar(50) NOT NULL,
  SecurityLevel int NULL
);
CREATE TABLE ProjectRegister (
  ProjectGUID varchar(50) NOT NULL
);
CREATE TABLE Entities (
  ProjectGUID varchar(50) NOT NULL,
  EntityGUID varchar(50) NOT NULL,
  EntityType varchar(50) NULL,
  StatusType varchar(50) NULL,
  CreatedBy varchar(50) NULL,
  CreatedDate datetime NULL,
  ChangedBy varchar(50) NULL,
  ChangedDate datetime NULL,
  GuarantyStamp varchar(50) NULL,
  PRIMARY KEY (ProjectGUID, EntityGUID)
);
CREATE TABLE EntityProperties (
  ProjectGUID varchar(50) NOT NULL,
  EntityType varchar(50) NULL,
  EntityGUID varchar(50) NOT NULL,
  LanguageCode varchar(10) NOT NULL,
  PropertyTagCode varchar(50) NOT NULL,
  UnitType varchar(50) NULL,
  ValueText varchar(2000) NULL,
  ValueLong int NULL,
  ValueFloat float NULL,
  ValueDateTime datetime NULL,
  ValueNodeKey varchar(50) NULL,
  ValueLanguageCode varchar(10) NULL,
  ValueProjectGUID varchar(50) NULL,
  ValueEntityGUID varchar(50) NULL,
  ValueByteBlob image NULL,
  ValueTextBlob ntext NULL,
  INDEX (ProjectGUID, EntityGUID)
);
CREATE TABLE ChildLinks (
  LinkGUID varchar(50) NOT NULL,
  ProjectGUID varchar(50) NOT NULL,
  RootProjectGUID varchar(50) NULL,
  RootEntityGUID varchar(50) NULL,
  ChildProjectGUID varchar(50) NULL,
  ChildEntityGUID varchar(50) NULL,
  ParentLinkGUID varchar(50) NULL,
  ParentProjectGUID varchar(50) NULL,
  RoleType varchar(50) NULL,
  SortOrder int NULL,
  PRIMARY KEY (LinkGUID, ProjectGUID),
  INDEX (RootProjectGUID, RootEntityGUID)
);
CREATE TABLE Registry (
  NodeKey varchar(50) NOT NULL,
  ParentNodeKey varchar(50) NULL,
  NodeTypeKey varchar(50) NULL,
  NodeExtraData ntext NULL,
  NodeDeletable int NULL,
  NodeDeleted int NULL,
  NodeNumber int NULL,
  NodeSortOrder int NULL
);
CREATE TABLE RegistryLanguage (
  NodeKey varchar(50) NOT NULL,
  LanguageCode varchar(10) NOT NULL,
  NodeText varchar(255) NULL,
  NodeShortText varchar(50) NULL,
  NodeDescription varchar(250) NULL
);
CREATE TABLE PropertyTypes (
  PropertyTagCode varchar(50) NOT NULL,
  DataType varchar(50) NULL,
  RuleType varchar(50) NULL,
  CategoryType varchar(50) NULL,
  PropertyDeletable int NULL,
  PropertyDeleted int NULL,
  PropertySortOrder int NULL,
  PropertyHidden int NULL,
  PropertySearchType varchar(50) NULL
);
CREATE TABLE PropertyTypeLanguage (
  LanguageCode varchar(10) NOT NULL,
  PropertyTagCode varchar(50) NOT NULL,
  PropertyTypeName varchar(255) NULL,
  PropertyTypeValues ntext NULL,
  PropertyDefaultValue varchar(255) NULL,
  DefaultUnitType varchar(50) NULL,
  PropertyMask varchar(255) NULL
);
CREATE TABLE EntityPropertyTypes (
  EntityType varchar(50) NOT NULL,
  PropertyTagCode varchar(50) NOT NULL,
  EPSortOrder int NULL
);
CREATE TABLE Languages (
  LanguageCode varchar(10) NOT NULL,
  LanguageName varchar(50) NULL,
  LanguageNameUK varchar(50) NULL
);
CREATE TABLE NodeInfoList (
  NodeKey varchar(50) NOT NULL,
  TypeKey varchar(50) NULL,
  ValueKey varchar(50) NULL,
  InfoExtraData ntext NULL,
  InfoSortOrder int NULL
);
CREATE TABLE IndexTable (
  id int NOT NULL AUTO_INCREMENT PRIMARY KEY,
  filename ntext NULL,
  filedata image NULL,
  version int NULL
);
CREATE TABLE BufferTable (
  id int NOT NULL AUTO_INCREMENT PRIMARY KEY,
  docdata varchar(1024) NULL,
  doccontent ntext NULL,
  state varchar(1024) NULL
);
