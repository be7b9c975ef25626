-- The expense page's database. Loading it again keeps the saved expenses.
CREATE DATABASE IF NOT EXISTS expensedoc CHARACTER SET utf8mb4 COLLATE utf8mb4_unicode_ci;
CREATE USER IF NOT EXISTS 'expense'@'localhost' IDENTIFIED BY 'expense';
GRANT ALL PRIVILEGES ON expensedoc.* TO 'expense'@'localhost';
USE expensedoc;

CREATE TABLE IF NOT EXISTS documenttypegroup (
    DocumentTypeGroupID INT NOT NULL PRIMARY KEY,
    GroupName VARCHAR(100) NOT NULL
) DEFAULT CHARSET = utf8mb4;

CREATE TABLE IF NOT EXISTS expense (
    ExpenseID INT NOT NULL PRIMARY KEY,
    ExpenseName VARCHAR(100) NOT NULL,
    ExpenseDesp VARCHAR(255) NOT NULL DEFAULT '',
    Costing INT NOT NULL DEFAULT 0,
    Ordering INT NOT NULL DEFAULT 0
) DEFAULT CHARSET = utf8mb4;

CREATE TABLE IF NOT EXISTS expenselink (
    ExpenseID INT NOT NULL,
    DocumentTypeGroupID INT NOT NULL,
    PRIMARY KEY (ExpenseID, DocumentTypeGroupID)
) DEFAULT CHARSET = utf8mb4;

-- Nothing in the program adds document type groups.
INSERT IGNORE INTO documenttypegroup (DocumentTypeGroupID, GroupName) VALUES
    (1, 'ใบเสร็จรับเงิน'),
    (2, 'ใบกำกับภาษี'),
    (3, 'ใบสำคัญจ่าย');
