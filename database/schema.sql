-- Tables of the file-management system (columns as the programs' queries use them).
CREATE TABLE m_user (
    user_no        NVARCHAR(10) PRIMARY KEY,
    user_name      NVARCHAR(50),
    bikou          NVARCHAR(100),
    login_name     NVARCHAR(50),
    login_password NVARCHAR(100),
    u_check        INTEGER
);
CREATE TABLE m_group (
    group_no   NVARCHAR(3) PRIMARY KEY,
    group_name NVARCHAR(50)
);
CREATE TABLE tbl_group (
    group_no NVARCHAR(3),
    user_no  NVARCHAR(10),
    PRIMARY KEY (group_no, user_no)
);
CREATE TABLE m_folder_info (
    folder_no   INTEGER PRIMARY KEY,
    p_folder_no INTEGER,
    folder_name NVARCHAR(100),
    group_no    NVARCHAR(3),
    del_flag    INTEGER
);
CREATE TABLE m_file_info (
    file_no   INTEGER,
    file_ver  INTEGER,
    folder_no INTEGER,
    file_view NVARCHAR(200),
    file_save NVARCHAR(50),
    file_org  NVARCHAR(200),
    del_flag  INTEGER,
    sakusei   NVARCHAR(19),
    size      INTEGER,
    PRIMARY KEY (file_no, file_ver)
);
