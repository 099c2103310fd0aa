-- Tables of the company admin page, with a small seed of companies and roles.
DROP TABLE IF EXISTS tblUser;
DROP TABLE IF EXISTS tblRole;
DROP TABLE IF EXISTS tblCompany;

CREATE TABLE tblCompany (
    CompanyID INT NOT NULL PRIMARY KEY,
    CompanyTitle VARCHAR(100) NOT NULL
);

CREATE TABLE tblRole (
    RoleID INT NOT NULL PRIMARY KEY,
    CompanyID INT NOT NULL REFERENCES tblCompany (CompanyID),
    RoleTitle VARCHAR(100) NOT NULL
);

CREATE TABLE tblUser (
    UserID BIGINT NOT NULL PRIMARY KEY,
    UserName VARCHAR(100) NOT NULL,
    Password VARCHAR(255) NOT NULL,
    IsCompanyAdmin TINYINT(1) NOT NULL DEFAULT 0,
    IsSuperAdmin TINYINT(1) NOT NULL DEFAULT 0,
    CompanyID INT NOT NULL REFERENCES tblCompany (CompanyID),
    IsEmployee TINYINT(1) NOT NULL DEFAULT 0,
    IsReviewer TINYINT(1) NOT NULL DEFAULT 0,
    EmployeeCode VARCHAR(50) NOT NULL DEFAULT '',
    RoleID INT NOT NULL
);

INSERT INTO tblCompany (CompanyID, CompanyTitle) VALUES
    (1, 'Northwind Traders'), (2, 'Contoso Ltd'), (3, 'Fabrikam Inc');

INSERT INTO tblRole (RoleID, CompanyID, RoleTitle) VALUES
    (1, 1, 'Manager'), (2, 1, 'Accountant'), (3, 1, 'Clerk'),
    (4, 2, 'Director'), (5, 2, 'Engineer'),
    (6, 3, 'Supervisor'), (7, 3, 'Operator'), (8, 3, 'Auditor');
