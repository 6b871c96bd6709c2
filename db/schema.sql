-- SK2401 在庫回転率表のスキーマ

CREATE TABLE m_tenpo (tenpo_cd integer PRIMARY KEY, tenpo_nm varchar(40) NOT NULL);
CREATE TABLE m_dbnri (dbnri_cd integer PRIMARY KEY, dbnri_nm varchar(40) NOT NULL);
CREATE TABLE m_bunri (bunri_cd integer PRIMARY KEY, bunri_nm varchar(40) NOT NULL);
CREATE TABLE m_bumon (bumon_cd integer PRIMARY KEY, bumon_nm varchar(40) NOT NULL);

-- 月次在庫（年月 yyyy/MM、店舗、大分類、分類、部門ごと）
CREATE TABLE t_zaiko (
    ym char(7) NOT NULL,
    tenpo integer NOT NULL,
    dbnri integer NOT NULL,
    bunri integer NOT NULL,
    bumon integer NOT NULL,
    szai_ta_kosu integer NOT NULL DEFAULT 0, szai_ta_dkei integer NOT NULL DEFAULT 0, szai_ta_ukei integer NOT NULL DEFAULT 0,
    sirall_kosu integer NOT NULL DEFAULT 0, sirall_dkei integer NOT NULL DEFAULT 0, sirall_ukei integer NOT NULL DEFAULT 0,
    uriall_kosu integer NOT NULL DEFAULT 0, uriall_dkei integer NOT NULL DEFAULT 0, uriall_ukei integer NOT NULL DEFAULT 0,
    uriall_urkei integer NOT NULL DEFAULT 0,
    ido_i_kosu integer NOT NULL DEFAULT 0, ido_i_dkei integer NOT NULL DEFAULT 0, ido_i_ukei integer NOT NULL DEFAULT 0,
    ido_o_kosu integer NOT NULL DEFAULT 0, ido_o_dkei integer NOT NULL DEFAULT 0, ido_o_ukei integer NOT NULL DEFAULT 0,
    zai_r_kosu integer NOT NULL DEFAULT 0, zai_r_dkei integer NOT NULL DEFAULT 0, zai_r_ukei integer NOT NULL DEFAULT 0,
    ezai_ty_kosu integer NOT NULL DEFAULT 0, ezai_ty_dkei integer NOT NULL DEFAULT 0, ezai_ty_ukei integer NOT NULL DEFAULT 0,
    yos_b_zaiko integer NOT NULL DEFAULT 0,
    PRIMARY KEY (ym, tenpo, dbnri, bunri, bumon)
);

-- 印刷SEQ（プログラムごとの前回値）
CREATE TABLE t_print_seq (pgmid varchar(10) PRIMARY KEY, seq integer NOT NULL);
