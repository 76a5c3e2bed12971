CREATE TABLE LetterOfCredit (
    Id INT AUTO_INCREMENT PRIMARY KEY,
    AccountId INT NOT NULL,
    IsImport BOOLEAN NOT NULL,
    LCReferenceNo INT NOT NULL,
    LcStatus VARCHAR(20) NOT NULL,
    LCDate DATE NOT NULL,
    BeneficiaryName VARCHAR(100),
    CreatedBy VARCHAR(50),
    LcDescription VARCHAR(200)
);

CREATE PROCEDURE pr_hd_lc_GetLcList(AccountId INT, LCStatus VARCHAR(20), isImport BOOLEAN)
    SELECT CONCAT('LC', l.Id) AS LCID, l.LCReferenceNo, l.LcStatus, l.LCDate, l.BeneficiaryName, l.CreatedBy, l.LcDescription
    FROM LetterOfCredit l
    WHERE l.AccountId = AccountId AND l.LcStatus = LCStatus AND l.IsImport = isImport
    ORDER BY l.Id;
