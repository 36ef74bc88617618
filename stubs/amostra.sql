-- Sample rows for the catalogue server's stand-in (dat.xdat, dat2.xdat) and for the tests. Ordem runs against the
-- measures, so that the order by measures shows; the four rows take the four layouts of Ø Ext2 and Altura 2.
INSERT INTO referencias VALUES
 (1, '1001', 'BA', 'Leve', 'Retentor', 'SB-100', 'CT-100', 'DV-11', 'DV-12', 'FIAT', '46.123-45', 'UNO', 'UNO 1.0',
  30, 47, 0, 7, 0, 'D', 'NBR', '2020-03-15', '40169300', '7891000000011', 0.0123, 4, 'SB100', 'CT100', 'DV11', 'DV12', '4612345'),
 (2, '1002', 'BAS', 'Pesada', 'Retentor', 'SB-200', 'CT-200', 'DV-21', '', 'VW', '0.123.456', 'GOL', 'GOL 1.6',
  35, 52, 0, 8, 10, 'E', 'FKM', '2021-06-01', '40169300', '7891000000028', 0.0250, 3, 'SB200', 'CT200', 'DV21', '', '0123456'),
 (3, '1003', 'BA', 'Leve', 'Anel', 'SB-300', 'CT-300', '', '', 'GM', '98/765', 'CORSA', 'CORSA 1.4',
  40, 62, 70, 9, 0, 'D', 'NBR', '2019-11-20', '40169300', '7891000000035', 0.0310, 2, 'SB300', 'CT300', '', '', '98765'),
 (4, '1004', 'BAV', 'Agrícola', 'Retentor', 'SB-400', 'CT-400', '', '', 'FORD', 'F-4000', 'F4000', 'F4000 TURBO',
  55, 80, 90, 10, 12, 'E', 'ACM', '2022-02-10', '40169300', '7891000000042', 0.1020, 1, 'SB400', 'CT400', '', '', 'F4000');
