-- The settings rows of the diabetic passport (type D), cardiology data comparison (C) and SOFA page (S),
-- and the procedures that a row may be linked to. Applied where missing by site.sh.
CREATE TABLE IF NOT EXISTS procedure_master (
    pd_code  varchar(20) PRIMARY KEY,
    pdc_desc varchar(200) NOT NULL
);

CREATE TABLE IF NOT EXISTS diabetic_passport_master (
    dpn_slno         serial PRIMARY KEY,
    dpc_type         char(1) NOT NULL DEFAULT 'D',
    dpc_desc         varchar(200) NOT NULL,
    dgc_desc         varchar(200),
    pd_code          varchar(20) REFERENCES procedure_master (pd_code),
    dpc_vitalfield   varchar(50) NOT NULL DEFAULT '',
    dpn_order        integer NOT NULL DEFAULT 0,
    dpc_resulttype   char(1) NOT NULL DEFAULT 'N',
    dpc_fieldtype    char(1) NOT NULL DEFAULT 'N',
    dpc_dropdowndata text NOT NULL DEFAULT '',
    us_code          varchar(20)
);
