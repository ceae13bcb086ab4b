-- The vitals page's tables and seed rows (PostgreSQL). run.sh loads it into a new database.

CREATE TABLE usermaster (
    us_code  varchar(10) PRIMARY KEY,
    username varchar(60) NOT NULL
);

CREATE TABLE inpatient (
    ip_no      varchar(20) PRIMARY KEY,
    pt_name    varchar(60) NOT NULL,
    dob        date NOT NULL,
    admit_date timestamp NOT NULL
);

-- One row of normal ranges per age band (age in days). Temperatures are in the unit of
-- hospital_settings.default_unit_of_temp.
CREATE TABLE vital_range (
    age_from_days           integer PRIMARY KEY,
    age_to_days             integer NOT NULL,
    temp_norm_min           float8 NOT NULL,
    temp_norm_max           float8 NOT NULL,
    pulse_norm_min          float8 NOT NULL,
    pulse_norm_max          float8 NOT NULL,
    resp_norm_min           float8 NOT NULL,
    resp_norm_max           float8 NOT NULL,
    sbp_norm_min            float8 NOT NULL,
    sbp_norm_max            float8 NOT NULL,
    dbp_norm_min            float8 NOT NULL,
    dbp_norm_max            float8 NOT NULL,
    weight_min              float8 NOT NULL,
    weight_max              float8 NOT NULL,
    height_min              float8 NOT NULL,
    height_max              float8 NOT NULL,
    spo2_norm_min           float8 NOT NULL,
    spo2_norm_max           float8 NOT NULL,
    headc_min               float8 NOT NULL,
    headc_max               float8 NOT NULL,
    vnn_apgar_norm_min      float8 NOT NULL,
    vnn_apgar_norm_max      float8 NOT NULL,
    vnn_abdomgirth_norm_min float8 NOT NULL,
    vnn_abdomgirth_norm_max float8 NOT NULL
);

-- The vitals entries; a measure of 0 is one not recorded. us_code may name no usermaster row.
CREATE TABLE ip_vitals (
    vt_slno     serial PRIMARY KEY,
    ip_no       varchar(20) NOT NULL REFERENCES inpatient,
    vtd_date    timestamp NOT NULL,
    us_code     varchar(10) NOT NULL,
    ho_code     varchar(10),
    do_code     varchar(10),
    data_from   varchar(10),
    call_from   varchar(1),
    temperature float8 NOT NULL DEFAULT 0,
    pulse       float8 NOT NULL DEFAULT 0,
    respiration float8 NOT NULL DEFAULT 0,
    sbp         float8 NOT NULL DEFAULT 0,
    dbp         float8 NOT NULL DEFAULT 0,
    spo2        float8 NOT NULL DEFAULT 0,
    weight      float8 NOT NULL DEFAULT 0,
    height      float8 NOT NULL DEFAULT 0,
    bmi         float8 NOT NULL DEFAULT 0,
    fio2        float8 NOT NULL DEFAULT 0,
    etco2       float8 NOT NULL DEFAULT 0,
    pco2        float8 NOT NULL DEFAULT 0,
    hco3        float8 NOT NULL DEFAULT 0,
    cvp         float8 NOT NULL DEFAULT 0,
    ph          float8 NOT NULL DEFAULT 0,
    fhs         float8 NOT NULL DEFAULT 0,
    rbs         float8 NOT NULL DEFAULT 0,
    hc          float8 NOT NULL DEFAULT 0,
    apgar_score float8 NOT NULL DEFAULT 0,
    abdomgirth  float8 NOT NULL DEFAULT 0,
    pao2        float8 NOT NULL DEFAULT 0,
    gscscore    float8 NOT NULL DEFAULT 0,
    bowelwash   char(1) NOT NULL DEFAULT 'N'
);

CREATE TABLE doctor_settings (
    do_code              varchar(10) PRIMARY KEY,
    hide_sec_line_vitals boolean NOT NULL
);

CREATE TABLE hospital_settings (
    default_unit_of_temp char(1) NOT NULL
);

-- The nursing stations' outlets: ns_hide_vitals2 hides the second vitals table.
CREATE TABLE outlet (
    outlet_code     varchar(10) PRIMARY KEY,
    ns_hide_vitals2 boolean NOT NULL
);

CREATE TABLE op_consult (
    visit_no varchar(20) PRIMARY KEY,
    pt_no    varchar(20) NOT NULL,
    do_code  varchar(10) NOT NULL,
    closed   boolean NOT NULL
);

INSERT INTO usermaster VALUES ('N001', 'ANITA JOSEPH'), ('N002', 'RAHUL MENON');
INSERT INTO hospital_settings VALUES ('C');
INSERT INTO outlet VALUES ('NS1', false);
INSERT INTO doctor_settings VALUES ('D001', false), ('D002', true);

INSERT INTO vital_range VALUES
    (0, 28, 36.5, 37.5, 120, 160, 40, 60, 60, 90, 30, 60, 2.5, 4.5, 45, 55, 95, 100, 32, 38, 7, 10, 30, 36),
    (29, 6569, 36.5, 37.5, 70, 120, 18, 30, 90, 110, 55, 75, 4, 60, 55, 180, 95, 100, 38, 56, 7, 10, 36, 80),
    (6570, 54750, 36.1, 37.2, 60, 100, 12, 20, 90, 120, 60, 80, 40, 100, 140, 200, 95, 100, 52, 62, 7, 10, 60, 110);

INSERT INTO inpatient VALUES
    ('IP0001', 'MARY THOMAS', DATE '1968-04-12', localtimestamp - interval '5 days'),
    ('IP0002', 'BABY OF LATHA', current_date - 2, localtimestamp - interval '2 days');

INSERT INTO ip_vitals (ip_no, vtd_date, us_code, ho_code, do_code, data_from, call_from,
        temperature, pulse, respiration, sbp, dbp, spo2, weight, height, bmi, fio2, rbs) VALUES
    ('IP0001', date_trunc('minute', localtimestamp) - interval '2 hours', 'N001', 'H01', 'D001', '', 'N', 37.2, 88, 18, 130, 85, 97, 0, 0, 0, 21, 0),
    ('IP0001', date_trunc('minute', localtimestamp) - interval '8 hours', 'N002', 'H01', 'D001', '', 'N', 37.8, 96, 20, 138, 88, 95, 62, 160, 24.2, 0, 145),
    ('IP0001', date_trunc('minute', localtimestamp) - interval '30 hours', 'N001', 'H01', 'D001', '', 'N', 38.4, 104, 22, 142, 90, 94, 62, 160, 24.2, 0, 0);
INSERT INTO ip_vitals (ip_no, vtd_date, us_code, ho_code, do_code, data_from, call_from,
        pco2, hco3, ph, cvp, etco2, gscscore, pao2, bowelwash) VALUES
    ('IP0001', date_trunc('minute', localtimestamp) - interval '3 hours', 'N002', 'H01', 'D001', '', 'N', 42, 24, 7.38, 8, 36, 14, 92, 'Y');
INSERT INTO ip_vitals (ip_no, vtd_date, us_code, ho_code, do_code, data_from, call_from,
        temperature, pulse, respiration, spo2, weight, height, hc, apgar_score, abdomgirth) VALUES
    ('IP0002', date_trunc('minute', localtimestamp) - interval '1 hour', 'N001', 'H01', 'D001', '', 'N', 36.9, 140, 48, 98, 3.1, 50, 34, 9, 32),
    ('IP0002', date_trunc('minute', localtimestamp) - interval '20 hours', 'N002', 'H01', 'D001', '', 'N', 36.6, 136, 46, 97, 3.05, 50, 34, 8, 31.5);
