-- Schema and seed of the user-group dashboard settings page. Group codes are numbers.
CREATE TABLE UserGroup (
    GroupCode integer PRIMARY KEY,
    GroupName varchar(100) NOT NULL,
    Active char(1) NOT NULL DEFAULT 'Y'
);

-- The dashboard charts of each module, with their default type (CO, PI, DO), view (2D, 3D) and order.
CREATE TABLE DashboardMaster (
    DB_CODE integer PRIMARY KEY,
    Module varchar(10) NOT NULL,
    DBC_DISPLAYNAME varchar(100) NOT NULL,
    DBC_DASHBOARDNOTE varchar(250),
    GRAPHTYPE char(2) NOT NULL,
    GRAPHDIMENSION char(2) NOT NULL,
    DISPLAYORDER integer NOT NULL
);

-- The charts that a user group sees, per module; a second "Add" of the same chart breaks the key.
CREATE TABLE DashboardRights (
    GroupCode integer NOT NULL REFERENCES UserGroup,
    Module varchar(10) NOT NULL,
    DB_CODE integer NOT NULL REFERENCES DashboardMaster,
    GRAPHTYPE char(2) NOT NULL,
    GRAPHDIMENSION char(2) NOT NULL,
    DISPLAYORDER integer NOT NULL,
    PRIMARY KEY (GroupCode, Module, DB_CODE)
);

INSERT INTO UserGroup (GroupCode, GroupName, Active) VALUES
    (1, 'Laundry Supervisors', 'Y'),
    (2, 'Administrators', 'Y'),
    (3, 'Housekeeping', 'Y'),
    (4, 'Former Staff', 'N');

INSERT INTO DashboardMaster VALUES
    (101, 'LD', 'Linen Issued', 'Pieces issued per ward this month', 'CO', '2D', 2),
    (102, 'LD', 'Linen Returned', 'Pieces returned per ward this month', 'PI', '3D', 3),
    (103, 'LD', 'Pending Washes', 'Batches waiting per machine', 'DO', '2D', 1),
    (201, 'LB', 'Pending Results', 'Lab results not yet verified', 'CO', '2D', 1);

INSERT INTO DashboardRights VALUES
    (1, 'LD', 102, 'CO', '2D', 5),
    (1, 'LD', 103, 'PI', '3D', 6),
    (1, 'LB', 201, 'PI', '2D', 1);
