INSERT INTO LAUNDRY_ITEM (ITEMID, ITEMNAME) VALUES (1, 'Bed <Sheet>'), (2, 'Towel');
INSERT INTO LAUNDRY_DAMAGE_ENTRY (LDN_SLNO, LDD_DDATE, LDN_ITEMID, LDN_DQTY, LDC_REMARK) VALUES
    (7, '2026-03-05 10:30:00', 1, 2.9, 'Torn & <b>stained</b>'),
    (3, '2026-03-01', 2, 1, 'Burn'),
    (5, '2026-02-28 23:59:00', 1, 1, 'Before the range'),
    (8, '2026-03-06', 2, 1, 'After the range'),
    (4, '2026-03-10', 2, 3, 'Loose button'),
    (9, '2026-03-20', 2, 4, 'Frayed');
