-- Anchor database of TPA3. The build turns this script into tpa3_org.mdb (the clean copy) and
-- tpa3.mdb (the working copy) in the program folder, both SQLite files read through the OleDb
-- stand-in (stubs/OleDb.vb). Capacities in kN, dimensions in mm, load groups in t.
-- Column names that are shown are named after the resource keys cResultsDisplay_<column>; the
-- last "_" part of a name is its unit.

-- One row per anchor size of every anchor type that cInputData offers (enum name in Ankertyp).
-- WB, FV, CH, A4, DP: order number per finish (walzblank, feuerverzinkt, Chrom-6-frei
-- zinkbeschichtet, Edelstahl A4, dickschichtpassiviert); '-' means not made in that finish.
-- Permissible load per concrete class B15 ... B55 and pull direction: Z30 axial and oblique pull
-- up to 30 degrees, Z45 oblique pull up to 45 degrees, Q transverse pull up to 90 degrees and
-- tilting up. NULL means the class is not offered. The ball-head anchor 6000 (classes 15-35) and
-- the HD short anchor 6360k take these from deha_6000_tab12 and hd_6360kurz_tab10.
CREATE TABLE anker (
    ID INTEGER PRIMARY KEY,
    Ankertyp TEXT NOT NULL,
    Artikelbezeichnung TEXT NOT NULL,
    WB TEXT NOT NULL, FV TEXT NOT NULL, CH TEXT NOT NULL, A4 TEXT NOT NULL, DP TEXT NOT NULL,
    Lastgruppe_t DOUBLE NOT NULL,
    l_mm INTEGER, d_mm INTEGER, k_mm INTEGER,
    Mindestbauteildicke_t_mm DOUBLE NOT NULL,
    Mindestrandabstand_er_mm INTEGER, Mindestachsabstand_ez_mm INTEGER,
    Zulagebewehrung_ds_mm INTEGER, Zulagebewehrung_L_mm INTEGER,
    Z30_B15 DOUBLE, Z30_B25 DOUBLE, Z30_B35 DOUBLE, Z30_B45 DOUBLE, Z30_B55 DOUBLE,
    Z45_B15 DOUBLE, Z45_B25 DOUBLE, Z45_B35 DOUBLE, Z45_B45 DOUBLE, Z45_B55 DOUBLE,
    Q_B15 DOUBLE, Q_B25 DOUBLE, Q_B35 DOUBLE, Q_B45 DOUBLE, Q_B55 DOUBLE
);

INSERT INTO anker VALUES
(1, 'LANLADEX_Kugelkopfanker_6000_', 'KK-Anker 6000 1,3 t l=65', '11', '12', '-', '-', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, NULL, NULL, NULL, 15.6, 16.9, NULL, NULL, NULL, 12.5, 13.5, 5.2, 6.5, 7.2, 7.8, 8.5),
(2, 'LANLADEX_Kugelkopfanker_6000_', 'KK-Anker 6000 2,5 t l=85', '21', '22', '-', '-', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, NULL, NULL, NULL, 30, 32.5, NULL, NULL, NULL, 24, 26, 10, 12.5, 13.8, 15, 16.2),
(3, 'LANLADEX_Kugelkopfanker_6000_', 'KK-Anker 6000 5 t l=120', '31', '32', '-', '-', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, NULL, NULL, NULL, 60, 65, NULL, NULL, NULL, 48, 52, 20, 25, 27.5, 30, 32.5),
(4, 'LANLADEX_Kugelkopfanker_6000_', 'KK-Anker 6000 10 t l=200', '41', '42', '-', '-', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, NULL, NULL, NULL, 120, 130, NULL, NULL, NULL, 96, 104, 40, 50, 55, 60, 65),
(5, 'LANLADEX_Kugelkopf_Stabanker_6050_', 'KK-Stabanker 6050 1,3 t l=65', '51', '52', '-', '-', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, 10.4, 13, NULL, NULL, NULL, 8.3, 10.4, NULL, NULL, NULL, 5.2, 6.5, NULL, NULL, NULL),
(6, 'LANLADEX_Kugelkopf_Stabanker_6050_', 'KK-Stabanker 6050 2,5 t l=85', '61', '62', '-', '-', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, 20, 25, NULL, NULL, NULL, 16, 20, NULL, NULL, NULL, 10, 12.5, NULL, NULL, NULL),
(7, 'LANLADEX_Kugelkopf_Stabanker_6050_', 'KK-Stabanker 6050 5 t l=120', '71', '72', '-', '-', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, 40, 50, NULL, NULL, NULL, 32, 40, NULL, NULL, NULL, 20, 25, NULL, NULL, NULL),
(8, 'LANLADEX_Kugelkopf_Stabanker_6050_', 'KK-Stabanker 6050 10 t l=200', '81', '82', '-', '-', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, 80, 100, NULL, NULL, NULL, 64, 80, NULL, NULL, NULL, 40, 50, NULL, NULL, NULL),
(9, 'LANLADEX_Kugelkopf_Augenanker_6001_', 'KK-Augenanker 6001 1,3 t l=65', '91', '-', '-', '-', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, 10.4, 13, 14.3, NULL, NULL, 8.3, 10.4, 11.4, NULL, NULL, 5.2, 6.5, 7.2, NULL, NULL),
(10, 'LANLADEX_Kugelkopf_Augenanker_6001_', 'KK-Augenanker 6001 2,5 t l=85', '101', '-', '-', '-', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, 20, 25, 27.5, NULL, NULL, 16, 20, 22, NULL, NULL, 10, 12.5, 13.8, NULL, NULL),
(11, 'LANLADEX_Kugelkopf_Augenanker_6001_', 'KK-Augenanker 6001 5 t l=120', '111', '-', '-', '-', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, 40, 50, 55, NULL, NULL, 32, 40, 44, NULL, NULL, 20, 25, 27.5, NULL, NULL),
(12, 'LANLADEX_Kugelkopf_Augenanker_6001_', 'KK-Augenanker 6001 10 t l=200', '121', '-', '-', '-', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, 80, 100, 110, NULL, NULL, 64, 80, 88, NULL, NULL, 40, 50, 55, NULL, NULL),
(13, 'LANLADEX_Gekropfte_KK_Anker_6002_', 'KK-Anker gekr. 6002 1,3 t l=65', '131', '-', '-', '-', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, 10.4, 13, NULL, NULL, NULL, 8.3, 10.4, NULL, NULL, NULL, 5.2, 6.5, NULL, NULL, NULL),
(14, 'LANLADEX_Gekropfte_KK_Anker_6002_', 'KK-Anker gekr. 6002 2,5 t l=85', '141', '-', '-', '-', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, 20, 25, NULL, NULL, NULL, 16, 20, NULL, NULL, NULL, 10, 12.5, NULL, NULL, NULL),
(15, 'LANLADEX_Gekropfte_KK_Anker_6002_', 'KK-Anker gekr. 6002 5 t l=120', '151', '-', '-', '-', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, 40, 50, NULL, NULL, NULL, 32, 40, NULL, NULL, NULL, 20, 25, NULL, NULL, NULL),
(16, 'LANLADEX_Gekropfte_KK_Anker_6002_', 'KK-Anker gekr. 6002 10 t l=200', '161', '-', '-', '-', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, 80, 100, NULL, NULL, NULL, 64, 80, NULL, NULL, NULL, 40, 50, NULL, NULL, NULL),
(17, 'LANLADEX_KK_Stabanker_gekropft_6052_', 'KK-Stabanker gekr. 6052 1,3 t l=65', '171', '-', '-', '-', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, 10.4, 13, NULL, NULL, NULL, 8.3, 10.4, NULL, NULL, NULL, 5.2, 6.5, NULL, NULL, NULL),
(18, 'LANLADEX_KK_Stabanker_gekropft_6052_', 'KK-Stabanker gekr. 6052 2,5 t l=85', '181', '-', '-', '-', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, 20, 25, NULL, NULL, NULL, 16, 20, NULL, NULL, NULL, 10, 12.5, NULL, NULL, NULL),
(19, 'LANLADEX_KK_Stabanker_gekropft_6052_', 'KK-Stabanker gekr. 6052 5 t l=120', '191', '-', '-', '-', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, 40, 50, NULL, NULL, NULL, 32, 40, NULL, NULL, NULL, 20, 25, NULL, NULL, NULL),
(20, 'LANLADEX_KK_Stabanker_gekropft_6052_', 'KK-Stabanker gekr. 6052 10 t l=200', '201', '-', '-', '-', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, 80, 100, NULL, NULL, NULL, 64, 80, NULL, NULL, NULL, 40, 50, NULL, NULL, NULL),
(21, 'LANLADEX_Kugelkopf_Plattenanker_6010_', 'KK-Plattenanker 6010 1,3 t l=65', '211', '-', '-', '-', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, 10.4, 13, 14.3, 15.6, NULL, 8.3, 10.4, 11.4, 12.5, NULL, 5.2, 6.5, 7.2, 7.8, NULL),
(22, 'LANLADEX_Kugelkopf_Plattenanker_6010_', 'KK-Plattenanker 6010 2,5 t l=85', '221', '-', '-', '-', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, 20, 25, 27.5, 30, NULL, 16, 20, 22, 24, NULL, 10, 12.5, 13.8, 15, NULL),
(23, 'LANLADEX_Kugelkopf_Plattenanker_6010_', 'KK-Plattenanker 6010 5 t l=120', '231', '-', '-', '-', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, 40, 50, 55, 60, NULL, 32, 40, 44, 48, NULL, 20, 25, 27.5, 30, NULL),
(24, 'LANLADEX_Kugelkopf_Plattenanker_6010_', 'KK-Plattenanker 6010 10 t l=200', '241', '-', '-', '-', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, 80, 100, 110, 120, NULL, 64, 80, 88, 96, NULL, 40, 50, 55, 60, NULL),
(25, 'LANLADEX_Doppelkopfanker_6000_D', 'Doppelkopfanker 6000 D 1,3 t l=65', '251', '252', '-', '-', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, NULL, NULL, NULL, 15.6, 16.9, NULL, NULL, NULL, 12.5, 13.5, NULL, NULL, NULL, 7.8, 8.5),
(26, 'LANLADEX_Doppelkopfanker_6000_D', 'Doppelkopfanker 6000 D 2,5 t l=85', '261', '262', '-', '-', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, NULL, NULL, NULL, 30, 32.5, NULL, NULL, NULL, 24, 26, NULL, NULL, NULL, 15, 16.2),
(27, 'LANLADEX_Doppelkopfanker_6000_D', 'Doppelkopfanker 6000 D 5 t l=120', '271', '272', '-', '-', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, NULL, NULL, NULL, 60, 65, NULL, NULL, NULL, 48, 52, NULL, NULL, NULL, 30, 32.5),
(28, 'LANLADEX_Doppelkopfanker_6000_D', 'Doppelkopfanker 6000 D 10 t l=200', '281', '282', '-', '-', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, NULL, NULL, NULL, 120, 130, NULL, NULL, NULL, 96, 104, NULL, NULL, NULL, 60, 65),
(29, 'LANLADEX_Aufstellanker_6006_', 'Aufstellanker 6006 1,3 t l=65', '291', '292', '-', '-', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, 10.4, 13, NULL, NULL, NULL, 8.3, 10.4, NULL, NULL, NULL, 5.2, 6.5, NULL, NULL, NULL),
(30, 'LANLADEX_Aufstellanker_6006_', 'Aufstellanker 6006 2,5 t l=85', '301', '302', '-', '-', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, 20, 25, NULL, NULL, NULL, 16, 20, NULL, NULL, NULL, 10, 12.5, NULL, NULL, NULL),
(31, 'LANLADEX_Aufstellanker_6006_', 'Aufstellanker 6006 5 t l=120', '311', '312', '-', '-', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, 40, 50, NULL, NULL, NULL, 32, 40, NULL, NULL, NULL, 20, 25, NULL, NULL, NULL),
(32, 'LANLADEX_Aufstellanker_6006_', 'Aufstellanker 6006 10 t l=200', '321', '322', '-', '-', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, 80, 100, NULL, NULL, NULL, 64, 80, NULL, NULL, NULL, 40, 50, NULL, NULL, NULL),
(33, 'LANLADEX_DSM_Anker_6073_', 'DSM-Anker 6073 1,3 t l=65', '331', '-', '-', '-', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, NULL, NULL, 14.3, 15.6, 16.9, NULL, NULL, 11.4, 12.5, 13.5, NULL, NULL, 7.2, 7.8, 8.5),
(34, 'LANLADEX_DSM_Anker_6073_', 'DSM-Anker 6073 2,5 t l=85', '341', '-', '-', '-', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, NULL, NULL, 27.5, 30, 32.5, NULL, NULL, 22, 24, 26, NULL, NULL, 13.8, 15, 16.2),
(35, 'LANLADEX_DSM_Anker_6073_', 'DSM-Anker 6073 5 t l=120', '351', '-', '-', '-', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, NULL, NULL, 55, 60, 65, NULL, NULL, 44, 48, 52, NULL, NULL, 27.5, 30, 32.5),
(36, 'LANLADEX_DSM_Anker_6073_', 'DSM-Anker 6073 10 t l=200', '361', '-', '-', '-', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, NULL, NULL, 110, 120, 130, NULL, NULL, 88, 96, 104, NULL, NULL, 55, 60, 65),
(37, 'LANLADEX_DKR_Anker_6003_', 'DKR-Anker 6003 1,3 t l=65', '371', '-', '-', '-', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, NULL, NULL, 14.3, 15.6, 16.9, NULL, NULL, 11.4, 12.5, 13.5, NULL, NULL, 7.2, 7.8, 8.5),
(38, 'LANLADEX_DKR_Anker_6003_', 'DKR-Anker 6003 2,5 t l=85', '381', '-', '-', '-', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, NULL, NULL, 27.5, 30, 32.5, NULL, NULL, 22, 24, 26, NULL, NULL, 13.8, 15, 16.2),
(39, 'LANLADEX_DKR_Anker_6003_', 'DKR-Anker 6003 5 t l=120', '391', '-', '-', '-', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, NULL, NULL, 55, 60, 65, NULL, NULL, 44, 48, 52, NULL, NULL, 27.5, 30, 32.5),
(40, 'LANLADEX_DKR_Anker_6003_', 'DKR-Anker 6003 10 t l=200', '401', '-', '-', '-', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, NULL, NULL, 110, 120, 130, NULL, NULL, 88, 96, 104, NULL, NULL, 55, 60, 65),
(41, 'Obvotra_Spreizanker_TPA_FS', 'TPA-FS 1,3 t l=65', '411', '412', '-', '-', '-', 1.3, 65, 65, 10, 80, 150, 300, 8, 400, 10.4, 13, 14.3, NULL, NULL, 8.3, 10.4, 11.4, NULL, NULL, 5.2, 6.5, 7.2, NULL, NULL),
(42, 'Obvotra_Spreizanker_TPA_FS', 'TPA-FS 2,5 t l=85', '421', '422', '-', '-', '-', 2.5, 85, 85, 11, 100, 200, 400, 10, 600, 20, 25, 27.5, NULL, NULL, 16, 20, 22, NULL, NULL, 10, 12.5, 13.8, NULL, NULL),
(43, 'Obvotra_Spreizanker_TPA_FS', 'TPA-FS 5 t l=120', '431', '432', '-', '-', '-', 5, 120, 120, 15, 120, 300, 600, 12, 800, 40, 50, 55, NULL, NULL, 32, 40, 44, NULL, NULL, 20, 25, 27.5, NULL, NULL),
(44, 'Obvotra_Spreizanker_TPA_FS', 'TPA-FS 10 t l=200', '441', '442', '-', '-', '-', 10, 200, 200, 20, 160, 400, 800, 16, 1200, 80, 100, 110, NULL, NULL, 64, 80, 88, NULL, NULL, 40, 50, 55, NULL, NULL),
(45, 'Obvotra_Zweilochanker_TPA_FZ', 'TPA-FZ 1,3 t l=65', '451', '452', '-', '-', '-', 1.3, 65, 65, 10, 80, 150, 300, 8, 400, 10.4, NULL, NULL, NULL, NULL, 8.3, NULL, NULL, NULL, NULL, 5.2, NULL, NULL, NULL, NULL),
(46, 'Obvotra_Zweilochanker_TPA_FZ', 'TPA-FZ 2,5 t l=85', '461', '462', '-', '-', '-', 2.5, 85, 85, 11, 100, 200, 400, 10, 600, 20, NULL, NULL, NULL, NULL, 16, NULL, NULL, NULL, NULL, 10, NULL, NULL, NULL, NULL),
(47, 'Obvotra_Zweilochanker_TPA_FZ', 'TPA-FZ 5 t l=120', '471', '472', '-', '-', '-', 5, 120, 120, 15, 120, 300, 600, 12, 800, 40, NULL, NULL, NULL, NULL, 32, NULL, NULL, NULL, NULL, 20, NULL, NULL, NULL, NULL),
(48, 'Obvotra_Zweilochanker_TPA_FZ', 'TPA-FZ 10 t l=200', '481', '482', '-', '-', '-', 10, 200, 200, 20, 160, 400, 800, 16, 1200, 80, NULL, NULL, NULL, NULL, 64, NULL, NULL, NULL, NULL, 40, NULL, NULL, NULL, NULL),
(49, 'Obvotra_Sandwichanker_TPA_FX', 'TPA-FX 1,3 t l=65', '491', '492', '-', '-', '-', 1.3, 65, 65, 10, 80, 150, 300, 8, 400, 10.4, NULL, NULL, NULL, NULL, 8.3, NULL, NULL, NULL, NULL, 5.2, NULL, NULL, NULL, NULL),
(50, 'Obvotra_Sandwichanker_TPA_FX', 'TPA-FX 2,5 t l=85', '501', '502', '-', '-', '-', 2.5, 85, 85, 11, 100, 200, 400, 10, 600, 20, NULL, NULL, NULL, NULL, 16, NULL, NULL, NULL, NULL, 10, NULL, NULL, NULL, NULL),
(51, 'Obvotra_Sandwichanker_TPA_FX', 'TPA-FX 5 t l=120', '511', '512', '-', '-', '-', 5, 120, 120, 15, 120, 300, 600, 12, 800, 40, NULL, NULL, NULL, NULL, 32, NULL, NULL, NULL, NULL, 20, NULL, NULL, NULL, NULL),
(52, 'Obvotra_Sandwichanker_TPA_FX', 'TPA-FX 10 t l=200', '521', '522', '-', '-', '-', 10, 200, 200, 20, 160, 400, 800, 16, 1200, 80, NULL, NULL, NULL, NULL, 64, NULL, NULL, NULL, NULL, 40, NULL, NULL, NULL, NULL),
(53, 'Obvotra_Flachfussanker_TPA_FF', 'TPA-FF 1,3 t l=65', '531', '532', '-', '-', '-', 1.3, 65, 65, 10, 80, 150, 300, 8, 400, 10.4, 13, 14.3, 15.6, 16.9, 8.3, 10.4, 11.4, 12.5, 13.5, 5.2, 6.5, 7.2, 7.8, 8.5),
(54, 'Obvotra_Flachfussanker_TPA_FF', 'TPA-FF 2,5 t l=85', '541', '542', '-', '-', '-', 2.5, 85, 85, 11, 100, 200, 400, 10, 600, 20, 25, 27.5, 30, 32.5, 16, 20, 22, 24, 26, 10, 12.5, 13.8, 15, 16.2),
(55, 'Obvotra_Flachfussanker_TPA_FF', 'TPA-FF 5 t l=120', '551', '552', '-', '-', '-', 5, 120, 120, 15, 120, 300, 600, 12, 800, 40, 50, 55, 60, 65, 32, 40, 44, 48, 52, 20, 25, 27.5, 30, 32.5),
(56, 'Obvotra_Flachfussanker_TPA_FF', 'TPA-FF 10 t l=200', '561', '562', '-', '-', '-', 10, 200, 200, 20, 160, 400, 800, 16, 1200, 80, 100, 110, 120, 130, 64, 80, 88, 96, 104, 40, 50, 55, 60, 65),
(57, 'Obvotra_Plattenanker_TPA_FP', 'TPA-FP 1,3 t l=65', '571', '572', '-', '-', '-', 1.3, 65, 65, 10, 80, 150, 300, 8, 400, 10.4, NULL, NULL, NULL, NULL, 8.3, NULL, NULL, NULL, NULL, 5.2, NULL, NULL, NULL, NULL),
(58, 'Obvotra_Plattenanker_TPA_FP', 'TPA-FP 2,5 t l=85', '581', '582', '-', '-', '-', 2.5, 85, 85, 11, 100, 200, 400, 10, 600, 20, NULL, NULL, NULL, NULL, 16, NULL, NULL, NULL, NULL, 10, NULL, NULL, NULL, NULL),
(59, 'Obvotra_Plattenanker_TPA_FP', 'TPA-FP 5 t l=120', '591', '592', '-', '-', '-', 5, 120, 120, 15, 120, 300, 600, 12, 800, 40, NULL, NULL, NULL, NULL, 32, NULL, NULL, NULL, NULL, 20, NULL, NULL, NULL, NULL),
(60, 'Obvotra_Plattenanker_TPA_FP', 'TPA-FP 10 t l=200', '601', '602', '-', '-', '-', 10, 200, 200, 20, 160, 400, 800, 16, 1200, 80, NULL, NULL, NULL, NULL, 64, NULL, NULL, NULL, NULL, 40, NULL, NULL, NULL, NULL),
(61, 'Obvotra_Garagenanker_TPA_FG', 'TPA-FG 1,3 t l=65', '611', '-', '-', '-', '-', 1.3, 65, 65, 10, 80, 150, 300, 8, 400, NULL, 13, NULL, NULL, NULL, NULL, 10.4, NULL, NULL, NULL, NULL, 6.5, NULL, NULL, NULL),
(62, 'Obvotra_Garagenanker_TPA_FG', 'TPA-FG 2,5 t l=85', '621', '-', '-', '-', '-', 2.5, 85, 85, 11, 100, 200, 400, 10, 600, NULL, 25, NULL, NULL, NULL, NULL, 20, NULL, NULL, NULL, NULL, 12.5, NULL, NULL, NULL),
(63, 'Obvotra_Garagenanker_TPA_FG', 'TPA-FG 5 t l=120', '631', '-', '-', '-', '-', 5, 120, 120, 15, 120, 300, 600, 12, 800, NULL, 50, NULL, NULL, NULL, NULL, 40, NULL, NULL, NULL, NULL, 25, NULL, NULL, NULL),
(64, 'Obvotra_Garagenanker_TPA_FG', 'TPA-FG 10 t l=200', '641', '-', '-', '-', '-', 10, 200, 200, 20, 160, 400, 800, 16, 1200, NULL, 100, NULL, NULL, NULL, NULL, 80, NULL, NULL, NULL, NULL, 50, NULL, NULL, NULL),
(65, 'Obvotra_Doppelkopfanker_TPA_FD', 'TPA-FD 1,3 t l=65', '651', '652', '-', '-', '-', 1.3, 65, 65, 10, 80, 150, 300, 8, 400, 10.4, 13, NULL, NULL, NULL, 8.3, 10.4, NULL, NULL, NULL, 5.2, 6.5, NULL, NULL, NULL),
(66, 'Obvotra_Doppelkopfanker_TPA_FD', 'TPA-FD 2,5 t l=85', '661', '662', '-', '-', '-', 2.5, 85, 85, 11, 100, 200, 400, 10, 600, 20, 25, NULL, NULL, NULL, 16, 20, NULL, NULL, NULL, 10, 12.5, NULL, NULL, NULL),
(67, 'Obvotra_Doppelkopfanker_TPA_FD', 'TPA-FD 5 t l=120', '671', '672', '-', '-', '-', 5, 120, 120, 15, 120, 300, 600, 12, 800, 40, 50, NULL, NULL, NULL, 32, 40, NULL, NULL, NULL, 20, 25, NULL, NULL, NULL),
(68, 'Obvotra_Doppelkopfanker_TPA_FD', 'TPA-FD 10 t l=200', '681', '682', '-', '-', '-', 10, 200, 200, 20, 160, 400, 800, 16, 1200, 80, 100, NULL, NULL, NULL, 64, 80, NULL, NULL, NULL, 40, 50, NULL, NULL, NULL),
(69, 'Obvotra_Aufstellanker_TPA_FA', 'TPA-FA 1,3 t l=65', '691', '-', '-', '-', '-', 1.3, 65, 65, 10, 80, 150, 300, 8, 400, 10.4, NULL, NULL, NULL, NULL, 8.3, NULL, NULL, NULL, NULL, 5.2, NULL, NULL, NULL, NULL),
(70, 'Obvotra_Aufstellanker_TPA_FA', 'TPA-FA 2,5 t l=85', '701', '-', '-', '-', '-', 2.5, 85, 85, 11, 100, 200, 400, 10, 600, 20, NULL, NULL, NULL, NULL, 16, NULL, NULL, NULL, NULL, 10, NULL, NULL, NULL, NULL),
(71, 'Obvotra_Aufstellanker_TPA_FA', 'TPA-FA 5 t l=120', '711', '-', '-', '-', '-', 5, 120, 120, 15, 120, 300, 600, 12, 800, 40, NULL, NULL, NULL, NULL, 32, NULL, NULL, NULL, NULL, 20, NULL, NULL, NULL, NULL),
(72, 'Obvotra_Aufstellanker_TPA_FA', 'TPA-FA 10 t l=200', '721', '-', '-', '-', '-', 10, 200, 200, 20, 160, 400, 800, 16, 1200, 80, NULL, NULL, NULL, NULL, 64, NULL, NULL, NULL, NULL, 40, NULL, NULL, NULL, NULL),
(73, 'Obvotra_Aufstellanker_TPA_FE', 'TPA-FE 1,3 t l=65', '731', '732', '-', '-', '-', 1.3, 65, 65, 10, 80, 150, 300, 8, 400, 10.4, NULL, NULL, NULL, NULL, 8.3, NULL, NULL, NULL, NULL, 5.2, NULL, NULL, NULL, NULL),
(74, 'Obvotra_Aufstellanker_TPA_FE', 'TPA-FE 2,5 t l=85', '741', '742', '-', '-', '-', 2.5, 85, 85, 11, 100, 200, 400, 10, 600, 20, NULL, NULL, NULL, NULL, 16, NULL, NULL, NULL, NULL, 10, NULL, NULL, NULL, NULL),
(75, 'Obvotra_Aufstellanker_TPA_FE', 'TPA-FE 5 t l=120', '751', '752', '-', '-', '-', 5, 120, 120, 15, 120, 300, 600, 12, 800, 40, NULL, NULL, NULL, NULL, 32, NULL, NULL, NULL, NULL, 20, NULL, NULL, NULL, NULL),
(76, 'Obvotra_Aufstellanker_TPA_FE', 'TPA-FE 10 t l=200', '761', '762', '-', '-', '-', 10, 200, 200, 20, 160, 400, 800, 16, 1200, 80, NULL, NULL, NULL, NULL, 64, NULL, NULL, NULL, NULL, 40, NULL, NULL, NULL, NULL),
(77, 'HD_HD_Anker_6360_', 'HD-Anker 6360 1,3 t l=65', '-', '-', '773', '774', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, 10.4, 13, 14.3, NULL, NULL, 8.3, 10.4, 11.4, NULL, NULL, 5.2, 6.5, 7.2, NULL, NULL),
(78, 'HD_HD_Anker_6360_', 'HD-Anker 6360 2,5 t l=85', '-', '-', '783', '784', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, 20, 25, 27.5, NULL, NULL, 16, 20, 22, NULL, NULL, 10, 12.5, 13.8, NULL, NULL),
(79, 'HD_HD_Anker_6360_', 'HD-Anker 6360 5 t l=120', '-', '-', '793', '794', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, 40, 50, 55, NULL, NULL, 32, 40, 44, NULL, NULL, 20, 25, 27.5, NULL, NULL),
(80, 'HD_HD_Anker_6360_', 'HD-Anker 6360 10 t l=200', '-', '-', '803', '804', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, 80, 100, 110, NULL, NULL, 64, 80, 88, NULL, NULL, 40, 50, 55, NULL, NULL),
(81, 'HD_HD_Anker_6360k_', 'HD-Kurzanker 6360k 1,3 t l=65', '-', '-', '813', '814', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 5.2, 6.5, 7.2, NULL, NULL),
(82, 'HD_HD_Anker_6360k_', 'HD-Kurzanker 6360k 2,5 t l=85', '-', '-', '823', '824', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 10, 12.5, 13.8, NULL, NULL),
(83, 'HD_HD_Anker_6360k_', 'HD-Kurzanker 6360k 5 t l=120', '-', '-', '833', '834', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 20, 25, 27.5, NULL, NULL),
(84, 'HD_HD_Anker_6360k_', 'HD-Kurzanker 6360k 10 t l=200', '-', '-', '843', '844', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, 40, 50, 55, NULL, NULL),
(85, 'HD_HD_Hebehulse_6376', 'HD-Hebehuelse 6376 1,3 t l=65', '-', '-', '853', '-', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, 10.4, 13, 14.3, NULL, NULL, 8.3, 10.4, 11.4, NULL, NULL, 5.2, 6.5, 7.2, NULL, NULL),
(86, 'HD_HD_Hebehulse_6376', 'HD-Hebehuelse 6376 2,5 t l=85', '-', '-', '863', '-', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, 20, 25, 27.5, NULL, NULL, 16, 20, 22, NULL, NULL, 10, 12.5, 13.8, NULL, NULL),
(87, 'HD_HD_Hebehulse_6376', 'HD-Hebehuelse 6376 5 t l=120', '-', '-', '873', '-', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, 40, 50, 55, NULL, NULL, 32, 40, 44, NULL, NULL, 20, 25, 27.5, NULL, NULL),
(88, 'HD_HD_Hebehulse_6376', 'HD-Hebehuelse 6376 10 t l=200', '-', '-', '883', '-', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, 80, 100, 110, NULL, NULL, 64, 80, 88, NULL, NULL, 40, 50, 55, NULL, NULL),
(89, 'HD_HD_Plattenanker_6370', 'HD-Plattenanker 6370 1,3 t l=65', '-', '-', '893', '-', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, 10.4, NULL, NULL, NULL, NULL, 8.3, NULL, NULL, NULL, NULL, 5.2, NULL, NULL, NULL, NULL),
(90, 'HD_HD_Plattenanker_6370', 'HD-Plattenanker 6370 2,5 t l=85', '-', '-', '903', '-', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, 20, NULL, NULL, NULL, NULL, 16, NULL, NULL, NULL, NULL, 10, NULL, NULL, NULL, NULL),
(91, 'HD_HD_Plattenanker_6370', 'HD-Plattenanker 6370 5 t l=120', '-', '-', '913', '-', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, 40, NULL, NULL, NULL, NULL, 32, NULL, NULL, NULL, NULL, 20, NULL, NULL, NULL, NULL),
(92, 'HD_HD_Plattenanker_6370', 'HD-Plattenanker 6370 10 t l=200', '-', '-', '923', '-', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, 80, NULL, NULL, NULL, NULL, 64, NULL, NULL, NULL, NULL, 40, NULL, NULL, NULL, NULL),
(93, 'HD_HD_Stabanker_6361', 'HD-Stabanker 6361 1,3 t l=65', '-', '-', '933', '934', '-', 1.3, 65, 10, 10, 80, 150, 300, 8, 400, 10.4, 13, 14.3, NULL, NULL, 8.3, 10.4, 11.4, NULL, NULL, 5.2, 6.5, 7.2, NULL, NULL),
(94, 'HD_HD_Stabanker_6361', 'HD-Stabanker 6361 2,5 t l=85', '-', '-', '943', '944', '-', 2.5, 85, 14, 11, 100, 200, 400, 10, 600, 20, 25, 27.5, NULL, NULL, 16, 20, 22, NULL, NULL, 10, 12.5, 13.8, NULL, NULL),
(95, 'HD_HD_Stabanker_6361', 'HD-Stabanker 6361 5 t l=120', '-', '-', '953', '954', '-', 5, 120, 20, 15, 120, 300, 600, 12, 800, 40, 50, 55, NULL, NULL, 32, 40, 44, NULL, NULL, 20, 25, 27.5, NULL, NULL),
(96, 'HD_HD_Stabanker_6361', 'HD-Stabanker 6361 10 t l=200', '-', '-', '963', '964', '-', 10, 200, 28, 20, 160, 400, 800, 16, 1200, 80, 100, 110, NULL, NULL, 64, 80, 88, NULL, NULL, 40, 50, 55, NULL, NULL),
(97, 'Hulsen_Combianker_6351_', 'Combianker 6351 0,5 t l=40', '-', '-', '-', '974', '975', 0.5, 40, 12, 10, 60, 100, 200, 8, 300, 4, 5, NULL, NULL, NULL, 3.2, 4, NULL, NULL, NULL, 2, 2.5, NULL, NULL, NULL),
(98, 'Hulsen_Combianker_6351_', 'Combianker 6351 1,2 t l=50', '-', '-', '-', '984', '985', 1.2, 50, 16, 10, 80, 150, 300, 10, 500, 9.6, 12, NULL, NULL, NULL, 7.7, 9.6, NULL, NULL, NULL, 4.8, 6, NULL, NULL, NULL),
(99, 'Hulsen_Combianker_6351_', 'Combianker 6351 2,5 t l=65', '-', '-', '-', '994', '995', 2.5, 65, 20, 11, 100, 200, 400, 12, 700, 20, 25, NULL, NULL, NULL, 16, 20, NULL, NULL, NULL, 10, 12.5, NULL, NULL, NULL),
(100, 'Hulsen_Combianker_6351_', 'Combianker 6351 5 t l=90', '-', '-', '-', '1004', '1005', 5, 90, 24, 15, 120, 250, 500, 14, 900, 40, 50, NULL, NULL, NULL, 32, 40, NULL, NULL, NULL, 20, 25, NULL, NULL, NULL),
(101, 'Hulsen_Stabanker_6319_', 'Huelsen-Stabanker 6319 0,5 t l=40', '-', '-', '-', '-', '1015', 0.5, 40, 12, 10, 60, 100, 200, 8, 300, 4, 5, NULL, NULL, NULL, 3.2, 4, NULL, NULL, NULL, 2, 2.5, NULL, NULL, NULL),
(102, 'Hulsen_Stabanker_6319_', 'Huelsen-Stabanker 6319 1,2 t l=50', '-', '-', '-', '-', '1025', 1.2, 50, 16, 10, 80, 150, 300, 10, 500, 9.6, 12, NULL, NULL, NULL, 7.7, 9.6, NULL, NULL, NULL, 4.8, 6, NULL, NULL, NULL),
(103, 'Hulsen_Stabanker_6319_', 'Huelsen-Stabanker 6319 2,5 t l=65', '-', '-', '-', '-', '1035', 2.5, 65, 20, 11, 100, 200, 400, 12, 700, 20, 25, NULL, NULL, NULL, 16, 20, NULL, NULL, NULL, 10, 12.5, NULL, NULL, NULL),
(104, 'Hulsen_Stabanker_6319_', 'Huelsen-Stabanker 6319 5 t l=90', '-', '-', '-', '-', '1045', 5, 90, 24, 15, 120, 250, 500, 14, 900, 40, 50, NULL, NULL, NULL, 32, 40, NULL, NULL, NULL, 20, 25, NULL, NULL, NULL),
(105, 'Hulsen_Hebehulse_6372_', 'Hebehuelse 6372 0,5 t l=40', '-', '-', '-', '1054', '1055', 0.5, 40, 12, 10, 60, 100, 200, 8, 300, 4, 5, 5.5, 6, 6.5, 3.2, 4, 4.4, 4.8, 5.2, 2, 2.5, 2.8, 3, 3.2),
(106, 'Hulsen_Hebehulse_6372_', 'Hebehuelse 6372 1,2 t l=50', '-', '-', '-', '1064', '1065', 1.2, 50, 16, 10, 80, 150, 300, 10, 500, 9.6, 12, 13.2, 14.4, 15.6, 7.7, 9.6, 10.6, 11.5, 12.5, 4.8, 6, 6.6, 7.2, 7.8),
(107, 'Hulsen_Hebehulse_6372_', 'Hebehuelse 6372 2,5 t l=65', '-', '-', '-', '1074', '1075', 2.5, 65, 20, 11, 100, 200, 400, 12, 700, 20, 25, 27.5, 30, 32.5, 16, 20, 22, 24, 26, 10, 12.5, 13.8, 15, 16.2),
(108, 'Hulsen_Hebehulse_6372_', 'Hebehuelse 6372 5 t l=90', '-', '-', '-', '1084', '1085', 5, 90, 24, 15, 120, 250, 500, 14, 900, 40, 50, 55, 60, 65, 32, 40, 44, 48, 52, 20, 25, 27.5, 30, 32.5),
(109, 'Hulsen_Kronenanker_6380_', 'Kronenanker 6380 0,5 t l=40', '-', '-', '-', '1094', '1095', 0.5, 40, 12, 10, 60, 100, 200, 8, 300, 4, NULL, NULL, NULL, NULL, 3.2, NULL, NULL, NULL, NULL, 2, NULL, NULL, NULL, NULL),
(110, 'Hulsen_Kronenanker_6380_', 'Kronenanker 6380 1,2 t l=50', '-', '-', '-', '1104', '1105', 1.2, 50, 16, 10, 80, 150, 300, 10, 500, 9.6, NULL, NULL, NULL, NULL, 7.7, NULL, NULL, NULL, NULL, 4.8, NULL, NULL, NULL, NULL),
(111, 'Hulsen_Kronenanker_6380_', 'Kronenanker 6380 2,5 t l=65', '-', '-', '-', '1114', '1115', 2.5, 65, 20, 11, 100, 200, 400, 12, 700, 20, NULL, NULL, NULL, NULL, 16, NULL, NULL, NULL, NULL, 10, NULL, NULL, NULL, NULL),
(112, 'Hulsen_Kronenanker_6380_', 'Kronenanker 6380 5 t l=90', '-', '-', '-', '1124', '1125', 5, 90, 24, 15, 120, 250, 500, 14, 900, 40, NULL, NULL, NULL, NULL, 32, NULL, NULL, NULL, NULL, 20, NULL, NULL, NULL, NULL),
(113, 'Hulsen_Hulsenplattenanker_6346_', 'Huelsenplattenanker 6346 0,5 t l=40', '-', '-', '-', '1134', '1135', 0.5, 40, 12, 10, 60, 100, 200, 8, 300, 4, NULL, NULL, NULL, NULL, 3.2, NULL, NULL, NULL, NULL, 2, NULL, NULL, NULL, NULL),
(114, 'Hulsen_Hulsenplattenanker_6346_', 'Huelsenplattenanker 6346 1,2 t l=50', '-', '-', '-', '1144', '1145', 1.2, 50, 16, 10, 80, 150, 300, 10, 500, 9.6, NULL, NULL, NULL, NULL, 7.7, NULL, NULL, NULL, NULL, 4.8, NULL, NULL, NULL, NULL),
(115, 'Hulsen_Hulsenplattenanker_6346_', 'Huelsenplattenanker 6346 2,5 t l=65', '-', '-', '-', '1154', '1155', 2.5, 65, 20, 11, 100, 200, 400, 12, 700, 20, NULL, NULL, NULL, NULL, 16, NULL, NULL, NULL, NULL, 10, NULL, NULL, NULL, NULL),
(116, 'Hulsen_Hulsenplattenanker_6346_', 'Huelsenplattenanker 6346 5 t l=90', '-', '-', '-', '1164', '1165', 5, 90, 24, 15, 120, 250, 500, 14, 900, 40, NULL, NULL, NULL, NULL, 32, NULL, NULL, NULL, NULL, 20, NULL, NULL, NULL, NULL);

-- Ball-head anchor 6000: permissible load (axial and oblique pull up to 45 degrees) at the minimum
-- slab thickness d1 and at the normal thickness d2. cCalculation.SetInterpolation reads the eight
-- columns before the last one by position, writes the load interpolated for the element
-- thickness into the d1 group and sets d1 to that thickness; keep this column order.
CREATE TABLE deha_6000_tab12 (
    ID INTEGER PRIMARY KEY REFERENCES anker (ID),
    Artikelbezeichnung TEXT NOT NULL,
    Zul_Tragf_bei_min_Plattendicke_Plattendicke_B2_mm DOUBLE NOT NULL,
    Zul_Tragf_bei_min_Plattendicke_B15_kN DOUBLE NOT NULL,
    Zul_Tragf_bei_min_Plattendicke_B25_kN DOUBLE NOT NULL,
    Zul_Tragf_bei_min_Plattendicke_B35_kN DOUBLE NOT NULL,
    Zul_Tragf_bei_normaler_Plattendicke_Plattendicke_B3_mm DOUBLE NOT NULL,
    Zul_Tragf_bei_normaler_Plattendicke_B15_kN DOUBLE NOT NULL,
    Zul_Tragf_bei_normaler_Plattendicke_B25_kN DOUBLE NOT NULL,
    Zul_Tragf_bei_normaler_Plattendicke_B35_kN DOUBLE NOT NULL,
    Empfohlener_Aussparungskoerper TEXT NOT NULL
);

INSERT INTO deha_6000_tab12 VALUES
(1, 'KK-Anker 6000 1,3 t l=65', 80, 10.4, 13, 14.3, 180, 13, 15.6, 16.9, 'AK 1,3'),
(2, 'KK-Anker 6000 2,5 t l=85', 100, 20, 25, 27.5, 200, 25, 30, 32.5, 'AK 2,5'),
(3, 'KK-Anker 6000 5 t l=120', 120, 40, 50, 55, 220, 50, 60, 65, 'AK 5'),
(4, 'KK-Anker 6000 10 t l=200', 160, 80, 100, 110, 260, 100, 120, 130, 'AK 10');

-- HD short anchor 6360k, the mirror layout: the increased thickness d2 and its loads, then the
-- minimum thickness d1 and its loads in the last four columns, which the interpolation writes.
CREATE TABLE hd_6360kurz_tab10 (
    ID INTEGER PRIMARY KEY REFERENCES anker (ID),
    Artikelbezeichnung TEXT NOT NULL,
    ErhoehtePlattendicke_B_mm DOUBLE NOT NULL,
    ErhohtePlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B15_kN DOUBLE NOT NULL,
    ErhohtePlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B25_kN DOUBLE NOT NULL,
    ErhohtePlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B35_kN DOUBLE NOT NULL,
    Mindestplattendicke_B_mm DOUBLE NOT NULL,
    MindestPlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B15_kN DOUBLE NOT NULL,
    MindestPlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B25_kN DOUBLE NOT NULL,
    MindestPlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B35_kN DOUBLE NOT NULL
);

INSERT INTO hd_6360kurz_tab10 VALUES
(81, 'HD-Kurzanker 6360k 1,3 t l=65', 160, 13, 15.6, 16.9, 80, 10.4, 13, 14.3),
(82, 'HD-Kurzanker 6360k 2,5 t l=85', 180, 25, 30, 32.5, 100, 20, 25, 27.5),
(83, 'HD-Kurzanker 6360k 5 t l=120', 200, 50, 60, 65, 120, 40, 50, 55),
(84, 'HD-Kurzanker 6360k 10 t l=200', 240, 100, 120, 130, 160, 80, 100, 110);

-- Every permissible load with its concrete class (15 ... 55), pull direction (0 = up to 30
-- degrees, 1 = up to 45 degrees, 2 = transverse) and the minimum element thickness it needs.
CREATE VIEW tragfaehigkeit AS
          SELECT ID, 15 AS Betonklasse, 0 AS Zugrichtung, Z30_B15 AS zul_kN, Mindestbauteildicke_t_mm AS Mindestdicke_mm FROM anker
UNION ALL SELECT ID, 25, 0, Z30_B25, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 35, 0, Z30_B35, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 45, 0, Z30_B45, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 55, 0, Z30_B55, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 15, 1, Z45_B15, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 25, 1, Z45_B25, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 35, 1, Z45_B35, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 45, 1, Z45_B45, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 55, 1, Z45_B55, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 15, 2, Q_B15, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 25, 2, Q_B25, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 35, 2, Q_B35, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 45, 2, Q_B45, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, 55, 2, Q_B55, Mindestbauteildicke_t_mm FROM anker
UNION ALL SELECT ID, z.Betonklasse, z.Zugrichtung, CASE z.Betonklasse
              WHEN 15 THEN Zul_Tragf_bei_min_Plattendicke_B15_kN WHEN 25 THEN Zul_Tragf_bei_min_Plattendicke_B25_kN
              ELSE Zul_Tragf_bei_min_Plattendicke_B35_kN END, Zul_Tragf_bei_min_Plattendicke_Plattendicke_B2_mm
          FROM deha_6000_tab12, (SELECT 15 AS Betonklasse, 0 AS Zugrichtung UNION ALL SELECT 25, 0 UNION ALL SELECT 35, 0
                                 UNION ALL SELECT 15, 1 UNION ALL SELECT 25, 1 UNION ALL SELECT 35, 1) z
UNION ALL SELECT ID, z.Betonklasse, z.Zugrichtung, CASE z.Betonklasse
              WHEN 15 THEN MindestPlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B15_kN
              WHEN 25 THEN MindestPlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B25_kN
              ELSE MindestPlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B35_kN END, Mindestplattendicke_B_mm
          FROM hd_6360kurz_tab10, (SELECT 15 AS Betonklasse, 0 AS Zugrichtung UNION ALL SELECT 25, 0 UNION ALL SELECT 35, 0
                                   UNION ALL SELECT 15, 1 UNION ALL SELECT 25, 1 UNION ALL SELECT 35, 1) z;

-- The saved queries (what Jet keeps as saved parameter queries), run by name by cSQL's commands.
-- Parameters bind by position in the order of their first use: @ankertyp, @betonklasse,
-- @zugrichtung, @ankerlast (kN), @suchlauf (0 = first search, 1 = second search without the
-- thickness condition), @bauteildicke (mm). All queries end in the same FROM ... ORDER BY, so
-- details and reinforcement return the same anchors in the same order, the smallest first.
CREATE TABLE saved_queries (Name TEXT PRIMARY KEY, SQL TEXT NOT NULL);

CREATE TEMP TABLE auswahl (SQL TEXT);
INSERT INTO auswahl VALUES (' FROM anker a JOIN tragfaehigkeit t ON t.ID = a.ID
 WHERE a.Ankertyp = @ankertyp AND t.Betonklasse = @betonklasse AND t.Zugrichtung = @zugrichtung
   AND t.zul_kN >= @ankerlast AND (@suchlauf = 1 OR t.Mindestdicke_mm <= @bauteildicke)
 ORDER BY a.Lastgruppe_t, a.ID');

INSERT INTO saved_queries SELECT 'Bewehrung', 'SELECT a.Artikelbezeichnung, t.zul_kN AS Tragfaehigkeit_Fzul_kN,
 t.Mindestdicke_mm AS Mindestbauteildicke_t_mm, a.Mindestrandabstand_er_mm, a.Mindestachsabstand_ez_mm,
 a.Zulagebewehrung_ds_mm, a.Zulagebewehrung_L_mm' || SQL FROM auswahl;

INSERT INTO saved_queries SELECT 'LANLADEX_Ankerdetails', 'SELECT
 CASE a.WB WHEN ''-'' THEN ''-'' ELSE a.Artikelbezeichnung END AS Artikelbezeichnung_walzblank,
 CASE a.FV WHEN ''-'' THEN ''-'' ELSE a.Artikelbezeichnung END AS Artikelbezeichnung_feuerverzinkt,
 a.WB AS [WB_Bestell-Nr__60#], a.FV AS [FV_Bestell-Nr__60#], a.Lastgruppe_t, a.l_mm, a.k_mm, a.d_mm' || SQL FROM auswahl;

INSERT INTO saved_queries SELECT 'Obvotra_Ankerdetails', 'SELECT
 CASE a.WB WHEN ''-'' THEN ''-'' ELSE a.Artikelbezeichnung END AS Artikelbezeichnung_walzblank,
 CASE a.FV WHEN ''-'' THEN ''-'' ELSE a.Artikelbezeichnung END AS Artikelbezeichnung_feuerverzinkt,
 a.WB AS [WB_Bestell-Nr__70#], a.FV AS [FV_Bestell-Nr__70#], a.Lastgruppe_t, a.d_mm, a.k_mm' || SQL FROM auswahl;

INSERT INTO saved_queries SELECT 'Hulsen_Ankerdetails', 'SELECT
 CASE a.DP WHEN ''-'' THEN ''-'' ELSE a.Artikelbezeichnung END AS Artikelbezeichnung_Dickschichtpassiviert,
 CASE a.A4 WHEN ''-'' THEN ''-'' ELSE a.Artikelbezeichnung END AS Artikelbezeichnung_Edelstahl_A4,
 a.DP AS [DP_Bestell-Nr__65#], a.A4 AS [A4_Bestell-Nr__65#], a.Lastgruppe_t, a.l_mm, a.d_mm' || SQL FROM auswahl;

-- HD anchors: one details query per type, each naming its length and diameter after the type.
INSERT INTO saved_queries SELECT q.Typ || '_Ankerdetails', 'SELECT
 CASE a.CH WHEN ''-'' THEN ''-'' ELSE a.Artikelbezeichnung END AS [Artikelbezeichnung_Chrom-6_frei_zinkbeschichtet],
 CASE a.A4 WHEN ''-'' THEN ''-'' ELSE a.Artikelbezeichnung END AS Artikelbezeichnung_Edelstahl_A4,
 a.CH AS [CH_Bestell-Nr__63#], a.A4 AS [A4_Bestell-Nr__63#], a.Lastgruppe_t,
 a.l_mm AS [Abmessungen_HD-' || q.Name || '_l_mm], a.d_mm AS [Abmessungen_HD-' || q.Name || '_d_mm]' || SQL
FROM auswahl, (SELECT 'HD_HD_Anker_6360_' AS Typ, 'Anker' AS Name UNION ALL SELECT 'HD_HD_Anker_6360k_', 'Kurzanker'
               UNION ALL SELECT 'HD_HD_Hebehulse_6376', 'Hebehulse' UNION ALL SELECT 'HD_HD_Plattenanker_6370', 'Plattenanker'
               UNION ALL SELECT 'HD_HD_Stabanker_6361', 'Stabanker') q;
