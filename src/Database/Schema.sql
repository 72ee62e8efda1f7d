-- The tables that the package selection page reads and writes, and the settings rows it needs to open.
CREATE TABLE IF NOT EXISTS hospital (ho_code varchar(10) PRIMARY KEY, ho_name varchar(100) NOT NULL, hon_decimal numeric(1) NOT NULL);
CREATE TABLE IF NOT EXISTS ip_param (ho_code varchar(10) PRIMARY KEY REFERENCES hospital, ipc_packagemode char(1), ipn_secpackdiscount numeric(5,2), ipn_thdpackdiscount numeric(5,2));
CREATE TABLE IF NOT EXISTS patient (pt_no varchar(20) PRIMARY KEY, salutn varchar(10), ptc_ptname varchar(100) NOT NULL, ptc_loadd1 varchar(100),
    ptc_loadd2 varchar(100), ptc_loadd3 varchar(100), ptc_loadd4 varchar(100), ptd_dob date);
CREATE TABLE IF NOT EXISTS patient_message (pt_no varchar(20) NOT NULL REFERENCES patient, descr varchar(200) NOT NULL);
CREATE TABLE IF NOT EXISTS doctor (doc_code varchar(10) PRIMARY KEY, docname varchar(100) NOT NULL);
CREATE TABLE IF NOT EXISTS room_category (rc_code varchar(10) PRIMARY KEY, rmcatg varchar(100) NOT NULL);
CREATE TABLE IF NOT EXISTS package (pk_code varchar(10) PRIMARY KEY, pkc_desc varchar(100) NOT NULL, pkn_amount numeric(12,2) NOT NULL);
CREATE TABLE IF NOT EXISTS package_rate (pk_code varchar(10) NOT NULL REFERENCES package, rt_code varchar(10) NOT NULL, pkn_rate numeric(12,2) NOT NULL,
    PRIMARY KEY (pk_code, rt_code));
CREATE TABLE IF NOT EXISTS admission (ip_no varchar(20) PRIMARY KEY, ho_code varchar(10) NOT NULL REFERENCES hospital, pt_no varchar(20) NOT NULL REFERENCES patient,
    ipd_date timestamp NOT NULL, ipd_disc timestamp, bedno varchar(10), rc_code varchar(10), rt_code varchar(10), doc_code varchar(10), sc_code varchar(10),
    pk_code varchar(10) REFERENCES package);
CREATE TABLE IF NOT EXISTS discharge_bill (dmc_slno serial PRIMARY KEY, ip_no varchar(20) NOT NULL REFERENCES admission);
CREATE TABLE IF NOT EXISTS patient_package (ip_no varchar(20) NOT NULL REFERENCES admission, slno integer NOT NULL, pk_code varchar(10) NOT NULL REFERENCES package,
    pt_no varchar(20) NOT NULL, ptd_stdate date NOT NULL, pkn_duration integer NOT NULL, ptd_enddate date NOT NULL, pkn_amount numeric(12,2) NOT NULL,
    pkn_actamount numeric(12,2) NOT NULL, pkn_discountper numeric(5,2) NOT NULL, PRIMARY KEY (ip_no, pk_code));
CREATE TABLE IF NOT EXISTS bill_item (ip_no varchar(20) NOT NULL REFERENCES admission, pk_code varchar(10) REFERENCES package, itc_desc varchar(100) NOT NULL,
    itn_amount numeric(12,2) NOT NULL);
CREATE TABLE IF NOT EXISTS user_menu (ho_code varchar(10) NOT NULL, user_code varchar(20) NOT NULL, module varchar(10) NOT NULL, cmenu_uniqueid varchar(50) NOT NULL,
    PRIMARY KEY (ho_code, user_code, module, cmenu_uniqueid));

INSERT INTO hospital VALUES ('H1', 'General Hospital', 2) ON CONFLICT DO NOTHING;
INSERT INTO ip_param VALUES ('H1', 'N', 10, 15) ON CONFLICT DO NOTHING;
