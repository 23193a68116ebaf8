-- The mission catalogue (TFMM.mdb beside the program).
CREATE TABLE TFMMSetup (ID INTEGER PRIMARY KEY AUTOINCREMENT, Data TEXT, DataType TEXT);
CREATE TABLE FMFiles (ID INTEGER PRIMARY KEY AUTOINCREMENT, Filename TEXT, [FileSize (MB)] REAL, Directory TEXT, [Mission Name] TEXT, [Thief Version] TEXT, [File Status] TEXT);
CREATE TABLE FMLinks (ID INTEGER PRIMARY KEY AUTOINCREMENT, [Mission Name] TEXT, Author TEXT, Date TEXT, [FileSize (MB)] REAL, [Thief Version] TEXT, [Download URL] TEXT, [Web Site] TEXT, [Last Updated] TEXT);
