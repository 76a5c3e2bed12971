-- Account 1: letters 1 to 12 are open imports, 13 and 14 open exports.
INSERT INTO LetterOfCredit (AccountId, IsImport, LCReferenceNo, LcStatus, LCDate, BeneficiaryName, CreatedBy, LcDescription)
SELECT 1, seq <= 12, 1000 + seq, 'Open', '2026-01-01' + INTERVAL seq DAY, CONCAT('Beneficiary ', seq), 'teller', CONCAT('Goods lot ', seq)
FROM seq_1_to_14;
UPDATE LetterOfCredit SET LcDescription = 'Steel <grade A> bars' WHERE Id = 2;
