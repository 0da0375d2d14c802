-- Stand-in host's sample data. Batch 26 (0000001A) is the rich one; Batch.ImageDir is set by the
-- installer. Queue 4 is an administration queue, which the batch list leaves out.
INSERT INTO Processes VALUES (1, 'Scan', 1, 0, 0), (2, 'Validation', 2, 0, 0), (3, 'Release', 3, 0, 0), (4, 'Batch Manager', 4, 1, 0);
INSERT INTO BatchDef VALUES (1, 'Invoices', 1), (2, 'Claims', 0);
INSERT INTO FolderDef VALUES (1, 'Box'), (2, 'Envelope');
INSERT INTO FormDef VALUES (1, 'Invoice'), (2, 'Letter');
INSERT INTO TableDef VALUES (1, 'Lines');
INSERT INTO IndexField VALUES (1, NULL, 'InvoiceNo', 1), (2, NULL, 'Amount', 2), (3, 1, 'Item', 3), (4, 1, 'Qty', 4), (5, NULL, 'BoxLabel', 5);
INSERT INTO UserFldDef VALUES (1, 'Vendor', 1), (2, 'Notes', 2), (3, 'Reference', 3);

INSERT INTO BatchCatalog VALUES
 (26, 'Invoices November', 2, 2, 'Invoices', '2026-11-02 09:30:00', 'GUID-26'),
 (27, 'Invoices December', 1, 4, 'Invoices', '2026-12-01 14:05:00', 'GUID-27'),
 (28, 'Claims North', 1, 8, 'Claims', '2026-10-15 08:00:00', 'GUID-28'),
 (29, 'Claims South', 2, 32, 'Claims', '2026-12-10 16:45:00', 'GUID-29'),
 (30, 'Claims West', 3, 64, 'Claims', '2026-09-20 11:00:00', 'GUID-30'),
 (255, 'Invoices Archive', 3, 2, 'Invoices', '2026-12-14 10:00:00', 'GUID-255');
INSERT INTO AcisRTransfer VALUES ('GUID-26'), ('GUID-27'), ('GUID-28'), ('GUID-29'), ('GUID-30'), ('GUID-255');
INSERT INTO AcisCTransfer VALUES ('GUID-26'), ('GUID-27'), ('GUID-28'), ('GUID-29'), ('GUID-30'), ('GUID-255');
INSERT INTO AutoNumber VALUES (4, 26), (4, 27), (4, 28), (4, 29), (4, 30), (4, 255);
INSERT INTO BatchCatCustomStringStorage VALUES (1, 26, 'Origin', 'Scanner '), (2, 26, 'Operator', 'jdoe');
INSERT INTO BatchCatCustomStringStorageExt VALUES (1, 26, 'Station 1');

INSERT INTO Batch VALUES
 (26, 'Invoices November', 'November invoices', 5, 1, ''),
 (27, 'Invoices December', 'December invoices', 3, 1, ''),
 (28, 'Claims North', 'Claims from the north office', 7, 2, ''),
 (29, 'Claims South', 'Claims from the south office', 7, 2, ''),
 (30, 'Claims West', 'Claims from the west office', 9, 2, ''),
 (255, 'Invoices Archive', 'Old invoices', 1, 1, '');

INSERT INTO BatchFolder VALUES (1, 26, 1, NULL, 1), (2, 26, 2, 1, 2);
INSERT INTO BatchDocument VALUES
 (1, 26, 1, 1, 0, 1), (2, 26, 2, 2, 0, 2), (3, 26, 1, NULL, 0, 3), (4, 26, 1, NULL, 1, 4),
 (10, 27, 1, NULL, 0, 1), (11, 28, 2, NULL, 0, 1), (12, 29, 2, NULL, 0, 1), (13, 30, 2, NULL, 0, 1), (14, 255, 1, NULL, 0, 1);
INSERT INTO BatchPage VALUES
 (1, 26, 1, 'TIF', 'inv001', 1), (2, 26, 1, 'TIF', 'inv002', 2), (3, 26, 2, 'JPG', 'letter', 1),
 (4, 26, 3, 'TIF', 'inv003', 1), (5, 26, 4, 'TIF', 'inv004', 1), (250, 26, 0, NULL, NULL, 1), (7, 26, 0, 'TIF', 'loose', 2),
 (10, 27, 10, 'TIF', NULL, 1), (11, 28, 11, 'TIF', NULL, 1), (12, 29, 12, 'TIF', NULL, 1), (13, 30, 13, 'TIF', NULL, 1),
 (14, 255, 14, 'TIF', NULL, 1), (15, 255, 0, 'TIF', NULL, 2);
INSERT INTO BatchField VALUES
 (1, 26, 1, NULL, 1, 0, 'INV-001'), (2, 26, 2, NULL, 1, 0, '12.50'), (3, 26, 1, NULL, 3, 0, 'INV-003'),
 (4, 26, 1, NULL, 4, 0, 'INV-004'), (5, 26, 5, 1, NULL, 0, 'Box 7'),
 (6, 26, 3, NULL, 1, 0, 'Pens'), (7, 26, 4, NULL, 1, 0, '10'), (8, 26, 3, NULL, 1, 1, 'Paper'), (9, 26, 4, NULL, 1, 1, '2'),
 (10, 27, 1, NULL, 10, 0, 'INV-010');
INSERT INTO BatchFieldLong VALUES (3, 26, '-A');
INSERT INTO UserField VALUES (1, 26, 1, 'ACME Corp'), (2, 26, 2, 'A long note that the host splits '), (3, 26, 3, NULL);
INSERT INTO UserFieldLong VALUES (2, 26, 'across two rows.');
INSERT INTO PageCustomStringStorage VALUES (1, 26, 1, 'Color', 'Black'), (2, 26, 3, 'Source', 'ADF');
INSERT INTO PageCustomStringStorageExt VALUES (1, 26, ' and white');
INSERT INTO DocumentCustomStringStorage VALUES (1, 26, 1, 'Reviewed', 'Yes, by '), (2, 26, 3, 'Priority', 'High');
INSERT INTO DocumentCustomStringStorageExt VALUES (1, 26, 'jdoe');
