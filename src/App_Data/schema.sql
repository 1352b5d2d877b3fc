-- Tables of the consult page's business layer, and the hospital's settings row.
CREATE TABLE hospital_settings (nursesbackdateeditinhours int NOT NULL DEFAULT 0, webimagepath text NOT NULL DEFAULT '');
INSERT INTO hospital_settings DEFAULT VALUES;
CREATE TABLE district (dt_code text PRIMARY KEY, dt_desc text NOT NULL);
CREATE TABLE doctor (docode text PRIMARY KEY, docname text NOT NULL, docqualification text, speciality text NOT NULL DEFAULT '');
CREATE TABLE doctor_settings (docode text PRIMARY KEY REFERENCES doctor, fixedconsultpanel int NOT NULL DEFAULT 0);
CREATE TABLE patient (
    pt_no text PRIMARY KEY, ptc_ptname text NOT NULL, ptc_sex char(1), blgroup text, ptd_dob date,
    ptc_mobile text, dt_code text REFERENCES district, ptc_insurancecompany text,
    ptc_loadd1 text, ptc_loadd2 text, ptc_loadd3 text, ptc_loadd4 text, ptc_lopin text,
    ptalertremarks text, occupation text, patientphoto text, ptc_pttype char(2), infectionstatus char(2));
CREATE TABLE ip_admission (
    ipno text PRIMARY KEY, pt_no text NOT NULL REFERENCES patient, bedno text, isdonor char(1) DEFAULT 'N',
    ipd_predisdate date, insurslno int, sccode text, schemedesc text);
CREATE TABLE allergy (
    slno serial PRIMARY KEY, pt_no text NOT NULL REFERENCES patient, kind varchar(1) NOT NULL,
    genericname text, medicineitem text, algytype text, otherallergy text);
CREATE TABLE ip_reference (
    slno text PRIMARY KEY, reftype char(2) NOT NULL, pt_no text NOT NULL REFERENCES patient, ipno text REFERENCES ip_admission,
    docode text NOT NULL REFERENCES doctor, cdate timestamp NOT NULL DEFAULT now(), requesteddate timestamp NOT NULL DEFAULT now());
CREATE TABLE clinical_problem (
    slno serial PRIMARY KEY, pt_no text NOT NULL REFERENCES patient, cpc_clproblem text NOT NULL, enteredon timestamp NOT NULL DEFAULT now());
CREATE TABLE menu_group (menugroupid int PRIMARY KEY, menugroup text NOT NULL);
CREATE TABLE menu (
    menuid int PRIMARY KEY, menugroupid int NOT NULL REFERENCES menu_group, menuname text NOT NULL, menuurl text NOT NULL,
    module text NOT NULL, menutype text NOT NULL);
CREATE TABLE user_menu (hocode text NOT NULL, usercode text NOT NULL, menuid int NOT NULL REFERENCES menu, PRIMARY KEY (hocode, usercode, menuid));
CREATE TABLE ds_open_user (pt_no text NOT NULL, ipno text NOT NULL, cvslno text NOT NULL DEFAULT '', usercode text NOT NULL, openedon timestamp NOT NULL DEFAULT now());
CREATE TABLE patient_info_access (docode text, usercode text NOT NULL, pt_no text NOT NULL, ipno text, accessedon timestamp NOT NULL DEFAULT now());
