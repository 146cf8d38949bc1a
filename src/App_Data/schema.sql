-- Tables of the insurance pre-approval requests that the Send Request To Company page reads and writes.

CREATE TABLE hospital (
    HOC_CODE          varchar(10) PRIMARY KEY,
    HOC_NAME          varchar(100) NOT NULL,
    HOC_ADDRESS1      varchar(100) NOT NULL DEFAULT '',
    HOC_ADDRESS2      varchar(100) NOT NULL DEFAULT '',
    HOC_ADDRESS3      varchar(100) NOT NULL DEFAULT '',
    HOC_ADDRESS4      varchar(100) NOT NULL DEFAULT '',
    HOC_MAILSERVERIP  varchar(100) NOT NULL DEFAULT '',
    HOC_SMTPPORT      integer NOT NULL DEFAULT 25,
    HOC_FLASHMAIL     varchar(100) NOT NULL DEFAULT '',
    HOC_MAILIDPWD     varchar(100) NOT NULL DEFAULT '',
    HOC_SSLENABLE     varchar(1) NOT NULL DEFAULT '0',
    HOC_FTPIMAGEPATH  varchar(200),
    HOC_FTPUSERNAME   varchar(50),
    HOC_FTPPASSWORD   varchar(50),
    HOC_WEB_IMAGEPATH varchar(200),
    HOC_DECIMALPLACES integer NOT NULL DEFAULT 2
);

CREATE TABLE users (
    USC_CODE varchar(20) PRIMARY KEY,
    USC_NAME varchar(100) NOT NULL
);

-- Insurance companies (INM_TYPE I) and third party administrators (INM_TYPE T).
CREATE TABLE insurer (
    INM_CODE     varchar(10) PRIMARY KEY,
    INM_TYPE     varchar(1) NOT NULL,
    INM_NAME     varchar(100) NOT NULL,
    INM_ADD1     varchar(100) NOT NULL DEFAULT '',
    INM_ADD2     varchar(100) NOT NULL DEFAULT '',
    INM_PHNO     varchar(30) NOT NULL DEFAULT '',
    INM_EMAILID  varchar(100) NOT NULL DEFAULT '',
    INM_EMAILREQ varchar(1) NOT NULL DEFAULT 'Y'
);

CREATE TABLE patient (
    PAT_NO      varchar(20) PRIMARY KEY,
    PAT_SALDESC varchar(10) NOT NULL,
    PAT_NAME    varchar(100) NOT NULL
);

CREATE TABLE doctor (
    DOC_CODE varchar(10) PRIMARY KEY,
    DOC_NAME varchar(100) NOT NULL
);

CREATE TABLE inpatient (
    IPD_IPNO       varchar(20) PRIMARY KEY,
    IPD_PTNO       varchar(20) NOT NULL REFERENCES patient,
    IPD_ADMITDATE  date NOT NULL,
    IPD_DISREQDATE date,
    IPD_DISREASON  varchar(1),
    IPD_DISREQUSER varchar(20),
    IPD_DISREMARKS varchar(500)
);

-- INS_STATUS: N new, S sent, I internal query asked, E internal query replied.
CREATE TABLE insurance_prerequest (
    INS_SLNO         serial PRIMARY KEY,
    INS_PTNO         varchar(20) NOT NULL REFERENCES patient,
    INS_TYPE         varchar(2) NOT NULL,
    INS_INSCODE      varchar(10) REFERENCES insurer,
    INS_TPACODE      varchar(10) REFERENCES insurer,
    INS_POLICYNAME   varchar(100) NOT NULL,
    INS_POLICYTYPE   varchar(1),
    INS_POLICYNO     varchar(50) NOT NULL,
    INS_DOCODE       varchar(10) REFERENCES doctor,
    INS_REASON       varchar(500),
    INS_EXTENDSTATUS varchar(1) NOT NULL DEFAULT 'N',
    INS_REQDATE      date NOT NULL,
    INS_REQAMT       numeric(12,2) NOT NULL,
    INS_NOOFDAYS     integer,
    INS_BEDNO        varchar(20),
    INS_EXTDATE      date,
    INSPRE_EXTAMT    numeric(12,2),
    INS_EXTSTAYDAY   integer,
    INS_CLAIMFILE    varchar(200),
    INS_STATUS       varchar(1) NOT NULL DEFAULT 'N',
    INS_SENDREMARKS  varchar(500),
    INS_SENDUSER     varchar(20),
    INS_SENDDATE     timestamp
);

-- IQC_TYPE ASK / REP / EXTSUBMIT; IQC_QUERYTYPE I internal, E external; IQC_FILEPATH file names joined by commas.
CREATE TABLE insurance_query_log (
    IQC_SLNO       serial PRIMARY KEY,
    IQC_REQNO      integer NOT NULL REFERENCES insurance_prerequest,
    IQC_MODULE     varchar(1) NOT NULL,
    IQC_TYPE       varchar(10) NOT NULL,
    IQC_QUERYTYPE  varchar(1) NOT NULL,
    IQC_QUERYASKTO varchar(1) NOT NULL,
    IQC_QUERY      varchar(500) NOT NULL,
    IQC_USER       varchar(20),
    IQC_DOCODE     varchar(10),
    IQC_PTNO       varchar(20),
    IQC_FILEPATH   varchar(1000),
    IQC_DATETIME   timestamp NOT NULL DEFAULT now()
);

-- Files on a request; IDC_STATUS is the request status they were attached at, IDN_FLAG A while attached.
CREATE TABLE insurance_document (
    IDN_SEQUENCE serial PRIMARY KEY,
    IDN_REQNO    integer NOT NULL REFERENCES insurance_prerequest,
    IDN_FILEPATH varchar(200) NOT NULL,
    IDC_STATUS   varchar(1) NOT NULL,
    IDN_FLAG     varchar(1) NOT NULL DEFAULT 'A'
);
