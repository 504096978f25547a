-- The tests' own data: one outlet and one store, items with known batches and totals.
INSERT INTO hospital VALUES ('Hilltop Test Hospital', 'Line One', 'Line Two', 'Line Three', '555-0100');

INSERT INTO outlet VALUES ('OU1', 'Alpha Outlet');
INSERT INTO store VALUES ('ST1', 'Beta Store');

INSERT INTO MEDDESC VALUES ('I1', 'ONE', 'FIRST TEST ITEM', 2.00, 3.00);
INSERT INTO MEDDESC VALUES ('I2', 'TWO', 'second test item', 1.50, 2.50);
INSERT INTO MEDDESC VALUES ('I3', 'ZERO', 'ZERO STOCK ITEM', 4.00, 6.00);

-- Alpha Outlet, First Test Item: 10.5 x 2.00 = 21.00 and 4 x 3.00 = 12.00; BX has expired.
INSERT INTO PHAMEDSTOCK VALUES ('OU1', 'I1', 'B1', DATE '2090-01-31', 2.00, 3.00, 10, 5);
INSERT INTO PHAMEDSTOCK VALUES ('OU1', 'I1', 'B2', DATE '2091-06-30', 3.00, 3.00, 4, 0);
INSERT INTO PHAMEDSTOCK VALUES ('OU1', 'I1', 'BX', DATE '2001-01-31', 2.00, 3.00, 7, 0);
-- Beta Store, Second Test Item: 20 x 1.50 = 30.00.
INSERT INTO PSTMEDSTOCK VALUES ('ST1', 'I2', 'S1', DATE '2092-12-31', 1.50, 2.50, 20);

INSERT INTO PSTMEDDETL VALUES ('ST1', 'I2', 20);
INSERT INTO PSTMEDDETL VALUES ('ST1', 'I3', 0);
