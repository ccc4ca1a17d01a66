-- ERP tables and columns that the programs' SQL and typed datasets name, for the SQL Server stand-in.
-- The server runs this script on each new, empty database. Rows are input that each test or run inserts.

CREATE TABLE ACCOUNT (
    ACTIVE_FLAG nvarchar(1) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    DESCRIPTION nvarchar(120) NULL,
    ID nvarchar(30) NULL,
    PARENT_ACCT_ID nvarchar(30) NULL,
    PROJECT_ACCOUNT nvarchar(1) NULL,
    REVALUE nvarchar(1) NULL,
    SUMMARY_ACCOUNT nvarchar(1) NULL,
    TYPE char(1) NULL
);

CREATE TABLE ACCOUNTING_ENTITY (
    COSTING_INTERLEVEL nvarchar(1) NULL,
    COSTING_METHOD nvarchar(1) NULL,
    FIFO_BY_LOCATION nvarchar(1) NULL,
    FUNCTIONAL_CURRENCY_ID nvarchar(30) NULL,
    ID nvarchar(30) NULL,
    STATUS nvarchar(1) NULL
);

CREATE TABLE ACCOUNT_BALANCE (
    ACCOUNT_ID nvarchar(30) NULL,
    ACCT_PERIOD decimal(23,8) NULL,
    ACCT_YEAR decimal(23,8) NULL,
    CREDIT_AMOUNT decimal(23,8) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    DEBIT_AMOUNT decimal(23,8) NULL,
    ENTITY_ID nvarchar(5) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE ACCOUNT_BUDGET (
    account_id nvarchar(30) NULL,
    acct_period decimal(23,8) NULL,
    acct_year decimal(23,8) NULL,
    budget_code nvarchar(15) NULL,
    budget_cr_amount decimal(23,8) NULL,
    budget_dr_amount decimal(23,8) NULL,
    budget_type nvarchar(15) NULL,
    currency_id nvarchar(30) NULL,
    entity_id nvarchar(5) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE ACCOUNT_PERIOD (
    ACCT_PERIOD decimal(23,8) NULL,
    ACCT_YEAR decimal(23,8) NULL,
    BEGIN_DATE datetime NULL,
    END_DATE datetime NULL,
    SITE_ID nvarchar(15) NULL,
    STATUS nvarchar(1) NULL
);

CREATE TABLE ADJUSTMENT_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    ENTITY_ID nvarchar(5) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL,
    SITE_ID nvarchar(15) NULL,
    TRANSACTION_ID int NULL
);

CREATE TABLE APPLICATION_GLOBAL (
    ACTIVATION_KEY nvarchar(10) NULL,
    COMPANY_NAME nvarchar(50) NULL,
    CONFIGURATION_KEY nvarchar(20) NULL,
    COSTING_INTERLEVEL nvarchar(1) NULL,
    COSTING_METHOD nvarchar(1) NULL,
    DBVERSION nvarchar(10) NULL,
    FIFO_BY_LOCATION nvarchar(1) NULL,
    ID nvarchar(30) NULL,
    SERIAL_NO nvarchar(10) NULL,
    SYSTEM_CURRENCY_ID nvarchar(30) NULL
);

CREATE TABLE BANK_ACCOUNT (
    DESCRIPTION nvarchar(120) NULL,
    ID nvarchar(30) NULL
);

CREATE TABLE BANK_ADJUSTMENT (
    ADJUSTMENT_ID nvarchar(30) NULL,
    BANK_ACCOUNT_ID nvarchar(15) NULL,
    REFERENCE nvarchar(80) NULL
);

CREATE TABLE BANK_ADJ_DIST (
    ADJUSTMENT_ID nvarchar(30) NULL,
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BANK_ACCOUNT_ID nvarchar(15) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL
);

CREATE TABLE BANK_DEPOSIT (
    BANK_ACCOUNT_ID nvarchar(15) NULL,
    CLEARED nvarchar(1) NULL,
    CLEARED_DATE datetime NULL,
    DEPOSIT_ID nvarchar(15) NULL
);

CREATE TABLE BURDEN_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    BURDEN_CATEGORY_ID nvarchar(30) NULL,
    BURDEN_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE CASH_DISBURSEMENT (
    ADDR_1 nvarchar(80) NULL,
    ADDR_2 nvarchar(80) NULL,
    ADDR_3 nvarchar(80) NULL,
    AMOUNT decimal(23,8) NULL,
    BANK_ACCOUNT_ID nvarchar(15) NULL,
    CHECK_DATE datetime NULL,
    CHECK_NO int NULL,
    CITY nvarchar(30) NULL,
    CLEARED nvarchar(1) NULL,
    CLEARED_DATE datetime NULL,
    CONTROL_NO int NULL,
    COUNTRY nvarchar(50) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    MEMO nvarchar(40) NULL,
    NAME nvarchar(50) NULL,
    PAYEE_REF_CODE nvarchar(80) NULL,
    PAYMENT_BATCH_NO int NULL,
    PAYMENT_FILENAME nvarchar(15) NULL,
    PAYMENT_METHOD nvarchar(80) NULL,
    POSTING_DATE datetime NULL,
    SITE_ID nvarchar(15) NULL,
    STATE nvarchar(10) NULL,
    STATUS nvarchar(1) NULL,
    VENDOR_ID nvarchar(15) NULL,
    VEND_BANK_ACCT_ID nvarchar(15) NULL,
    VOID_DATE datetime NULL,
    ZIPCODE nvarchar(80) NULL
);

CREATE TABLE CASH_DISBURSE_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BANK_ACCOUNT_ID nvarchar(15) NULL,
    BATCH_ID nvarchar(30) NULL,
    CONTROL_NO int NULL,
    CURRENCY_ID nvarchar(30) NULL,
    ENTITY_ID nvarchar(5) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL
);

CREATE TABLE CASH_DISBURSE_LINE (
    BANK_ACCOUNT_ID nvarchar(15) NULL,
    CONTROL_NO int NULL,
    VOUCHER_ID nvarchar(15) NULL
);

CREATE TABLE CASH_RECEIPT (
    AMOUNT decimal(23,8) NULL,
    BANK_ACCOUNT_ID nvarchar(15) NULL,
    CHECK_DATE datetime NULL,
    CHECK_ID nvarchar(15) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    CUSTOMER_ID varchar(15) NULL,
    DEPOSIT_ID nvarchar(15) NULL,
    POSTING_DATE datetime NULL,
    SITE_ID nvarchar(15) NULL,
    STATUS nvarchar(1) NULL
);

CREATE TABLE CASH_RECEIPT_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CHECK_ID nvarchar(15) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    CUSTOMER_ID varchar(15) NULL,
    ENTITY_ID nvarchar(5) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE CASH_RECEIPT_LINE (
    AMOUNT decimal(23,8) NULL,
    CHECK_ID nvarchar(15) NULL,
    CUSTOMER_ID varchar(15) NULL,
    INVOICE_ID varchar(15) NULL
);

CREATE TABLE COMMODITY (
    CODE nvarchar(80) NULL
);

CREATE TABLE company (
    DbVersion nvarchar(10) NULL,
    Name nvarchar(50) NULL
);

CREATE TABLE CompanyParams (
    currency_ nvarchar(80) NULL,
    db_version nvarchar(80) NULL
);

CREATE TABLE company_params (
    currency_1 nvarchar(80) NULL,
    site_1 nvarchar(80) NULL
);

CREATE TABLE Coparm (
    currency_1 nvarchar(80) NULL,
    site_1 nvarchar(80) NULL
);

CREATE TABLE CO_PRODUCT (
    PART_ID varchar(30) NULL,
    WORKORDER_BASE_ID varchar(30) NULL,
    WORKORDER_LOT_ID varchar(3) NULL,
    WORKORDER_SPLIT_ID varchar(3) NULL,
    WORKORDER_SUB_ID varchar(3) NULL,
    WORKORDER_TYPE char(1) NULL
);

CREATE TABLE CURRENCY (
    ID nvarchar(30) NULL,
    S_CURRENCY nvarchar(80) NULL,
    TRACKING_CURRENCY nvarchar(80) NULL
);

CREATE TABLE CURRENCY_ENTITY (
    CURRENCY_ID nvarchar(30) NULL,
    ENTITY_ID nvarchar(5) NULL,
    TRACKING_CURRENCY nvarchar(80) NULL
);

CREATE TABLE CUSTOMER (
    ACTIVE_FLAG nvarchar(1) NULL,
    CITY nvarchar(30) NULL,
    CONTACT_EMAIL nvarchar(50) NULL,
    COUNTRY nvarchar(50) NULL,
    ID nvarchar(30) NULL,
    NAME nvarchar(50) NULL,
    STATE nvarchar(10) NULL,
    TERMS_DESCRIPTION nvarchar(50) NULL,
    TERMS_NET_DAYS smallint NULL,
    TERMS_NET_TYPE nvarchar(50) NULL,
    USER_1 nvarchar(80) NULL,
    USER_10 nvarchar(80) NULL,
    USER_2 nvarchar(80) NULL,
    USER_3 nvarchar(80) NULL,
    USER_4 nvarchar(80) NULL,
    USER_5 nvarchar(80) NULL,
    USER_6 nvarchar(80) NULL,
    USER_7 nvarchar(80) NULL,
    USER_8 nvarchar(80) NULL,
    USER_9 nvarchar(80) NULL,
    ZIPCODE nvarchar(80) NULL
);

CREATE TABLE CUSTOMER_CONTACT (
    CONTACT_EMAIL nvarchar(50) NULL,
    CONTACT_NO int NULL,
    CUSTOMER_ID varchar(15) NULL
);

CREATE TABLE CUSTOMER_ORDER (
    BACK_ORDER nvarchar(1) NULL,
    CARRIER_ID nvarchar(15) NULL,
    CONTACT_EMAIL nvarchar(50) NULL,
    CREATE_DATE datetime NULL,
    CURRENCY_ID nvarchar(30) NULL,
    CUSTOMER_ID varchar(15) NULL,
    CUSTOMER_PO_REF nvarchar(40) NULL,
    DAYS_EARLY smallint NULL,
    DESIRED_SHIP_DATE datetime NULL,
    ID nvarchar(30) NULL,
    LAST_SHIPPED_DATE datetime NULL,
    ORDER_DATE datetime NULL,
    PRINTED_DATE datetime NULL,
    PROMISE_DATE datetime NULL,
    SALESREP_ID nvarchar(15) NULL,
    SELL_RATE decimal(23,8) NULL,
    SHIPTO_ID nvarchar(30) NULL,
    SHIP_TO_ADDR_NO int NULL,
    SHIP_VIA nvarchar(40) NULL,
    SITE_ID nvarchar(15) NULL,
    STATUS nvarchar(1) NULL,
    TERRITORY nvarchar(15) NULL,
    TOTAL_AMT_ORDERED decimal(23,8) NULL,
    TOTAL_AMT_SHIPPED decimal(23,8) NULL,
    USER_1 nvarchar(80) NULL,
    USER_10 nvarchar(80) NULL,
    USER_2 nvarchar(80) NULL,
    USER_3 nvarchar(80) NULL,
    USER_4 nvarchar(80) NULL,
    USER_5 nvarchar(80) NULL,
    USER_6 nvarchar(80) NULL,
    USER_7 nvarchar(80) NULL,
    USER_8 nvarchar(80) NULL,
    USER_9 nvarchar(80) NULL,
    WAREHOUSE_ID varchar(15) NULL
);

CREATE TABLE CUST_ADDRESS (
    ADDR_NO smallint NULL,
    CITY nvarchar(30) NULL,
    COUNTRY nvarchar(50) NULL,
    CUSTOMER_ID varchar(15) NULL,
    NAME nvarchar(50) NULL,
    SHIPTO_ID nvarchar(30) NULL,
    STATE nvarchar(10) NULL,
    ZIPCODE nvarchar(80) NULL
);

CREATE TABLE CUST_CONT_EML_DOC (
    CONTACT_NO int NULL,
    CUSTOMER_ID varchar(15) NULL,
    CUSTOMER_INVOICE nvarchar(80) NULL,
    CUST_ORDER_ACK nvarchar(80) NULL,
    DOCUMENT_TYPE varchar(3) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE CUST_ORDER_LINE (
    ROWID int IDENTITY(1,1) NOT NULL,
    COMMODITY_CODE nvarchar(15) NULL,
    CUSTOMER_PART_ID nvarchar(30) NULL,
    CUST_ORDER_ID varchar(15) NULL,
    DESIRED_SHIP_DATE datetime NULL,
    GL_REVENUE_ACCT_ID nvarchar(30) NULL,
    LINE_NO smallint NULL,
    MISC_REFERENCE nvarchar(120) NULL,
    ORDER_QTY decimal(23,8) NULL,
    PART_ID varchar(30) NULL,
    PRODUCT_CODE nvarchar(15) NULL,
    PROMISE_DATE datetime NULL,
    SHIPTO_ID nvarchar(30) NULL,
    TOTAL_AMT_ORDERED decimal(23,8) NULL,
    TOTAL_AMT_SHIPPED decimal(23,8) NULL,
    TOTAL_SHIPPED_QTY decimal(23,8) NULL,
    TRADE_DISC_PERCENT decimal(23,8) NULL,
    UNIT_PRICE decimal(23,8) NULL,
    WAREHOUSE_ID varchar(15) NULL
);

CREATE TABLE DEMAND_SUPPLY_LINK (
    DEMAND_BASE_ID nvarchar(30) NULL,
    DEMAND_SEQ_NO int NULL,
    DEMAND_TYPE nchar(1) NULL,
    SUPPLY_BASE_ID nvarchar(30) NULL,
    SUPPLY_LOT_ID nvarchar(30) NULL,
    SUPPLY_SPLIT_ID nvarchar(30) NULL,
    SUPPLY_SUB_ID nvarchar(30) NULL,
    SUPPLY_TYPE nchar(1) NULL
);

CREATE TABLE DEPARTMENT (
    DESCRIPTION nvarchar(120) NULL,
    ID nvarchar(30) NULL
);

CREATE TABLE DOCUMENT (
    ALLOW_EMAIL nvarchar(80) NULL,
    DOC_FILE_PATH nvarchar(80) NULL,
    ID nvarchar(30) NULL,
    PATH_TYPE nchar(1) NULL,
    REFERENCE_TYPE nchar(1) NULL
);

CREATE TABLE DOCUMENT_REFERENCE (
    CREATE_DATE datetime NULL,
    DOCUMENT_ID nvarchar(30) NULL,
    ID nvarchar(30) NULL,
    LINE_NO smallint NULL,
    SOURCE_TYPE nchar(1) NULL
);

CREATE TABLE EARNING_CODE (
    DESCRIPTION nvarchar(120) NULL,
    ID nvarchar(30) NULL
);

CREATE TABLE EC_LINE (
    EC_ID nvarchar(15) NULL,
    PART_ID varchar(30) NULL,
    STATUS nvarchar(1) NULL
);

CREATE TABLE EMPLOYEE (
    ACTIVE nvarchar(80) NULL,
    FIRST_NAME nvarchar(80) NULL,
    ID nvarchar(30) NULL,
    LAST_NAME nvarchar(80) NULL
);

CREATE TABLE ENTITY (
    ID nvarchar(30) NULL
);

CREATE TABLE GJ (
    DESCRIPTION nvarchar(120) NULL,
    ID nvarchar(30) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE GJ_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    GJ_ID nvarchar(30) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL
);

CREATE TABLE GL_INTERFACE_ACCT (
    GL_ACCOUNT_ID nvarchar(30) NULL,
    INTERFACE_ID nvarchar(30) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE INDIRECT (
    DESCRIPTION nvarchar(120) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    ID nvarchar(30) NULL
);

CREATE TABLE INDIRECT_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    ENTITY_ID nvarchar(5) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL,
    SITE_ID nvarchar(15) NULL,
    TRANSACTION_ID int NULL
);

CREATE TABLE INVENTORY_BALANCE (
    BURDEN_AMOUNT decimal(23,8) NULL,
    BUR_GL_ACCT_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    LABOR_AMOUNT decimal(23,8) NULL,
    LAB_GL_ACCT_ID nvarchar(30) NULL,
    MATERIAL_AMOUNT decimal(23,8) NULL,
    MAT_GL_ACCT_ID nvarchar(30) NULL,
    PART_ID varchar(30) NULL,
    POSTING_DATE datetime NULL,
    QTY decimal(14,4) NULL,
    SERVICE_AMOUNT decimal(23,8) NULL,
    SER_GL_ACCT_ID nvarchar(30) NULL,
    SITE_ID nvarchar(15) NULL,
    TRANSACTION_ID int NULL
);

CREATE TABLE INVENTORY_TRANS (
    ROWID int IDENTITY(1,1) NOT NULL,
    ACT_BURDEN_COST decimal(23,8) NULL,
    ACT_LABOR_COST decimal(23,8) NULL,
    ACT_MATERIAL_COST decimal(23,8) NULL,
    ACT_SERVICE_COST decimal(23,8) NULL,
    CLASS nvarchar(1) NULL,
    COSTED_QTY decimal(14,4) NULL,
    CREATE_DATE datetime NULL,
    CUST_ORDER_ID varchar(15) NULL,
    CUST_ORDER_LINE_NO smallint NULL,
    DESCRIPTION nvarchar(120) NULL,
    IBT_ID nvarchar(15) NULL,
    IBT_LINE_NO smallint NULL,
    LOCATION_ID varchar(15) NULL,
    OPERATION_SEQ_NO smallint NULL,
    PART_ID varchar(30) NULL,
    PURC_ORDER_ID nvarchar(15) NULL,
    PURC_ORDER_LINE_NO smallint NULL,
    QTY decimal(14,4) NULL,
    REQ_PIECE_NO smallint NULL,
    SITE_ID nvarchar(15) NULL,
    TRANSACTION_DATE datetime NULL,
    TRANSACTION_ID int NULL,
    transfer_trans_id int NULL,
    TYPE char(1) NULL,
    USER_ID nvarchar(20) NULL,
    WAREHOUSE_ID varchar(15) NULL,
    WORKORDER_BASE_ID varchar(30) NULL,
    WORKORDER_LOT_ID varchar(3) NULL,
    WORKORDER_SPLIT_ID varchar(3) NULL,
    WORKORDER_SUB_ID varchar(3) NULL,
    WORKORDER_TYPE char(1) NULL
);

CREATE TABLE INV_TRANS_DIST (
    ACT_BURDEN_COST decimal(23,8) NULL,
    ACT_LABOR_COST decimal(23,8) NULL,
    ACT_MATERIAL_COST decimal(23,8) NULL,
    ACT_SERVICE_COST decimal(23,8) NULL,
    DIST_QTY decimal(23,8) NULL,
    IN_TRANS_ID int NULL,
    OUT_TRANS_ID int NULL
);

CREATE TABLE JOURNAL (
    ACCOUNT_ID nvarchar(30) NULL,
    ACCT_PERIOD decimal(23,8) NULL,
    ACCT_YEAR decimal(23,8) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    ENTITY_ID nvarchar(5) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE LABOR_TICKET (
    ACT_BURDEN_COST decimal(23,8) NULL,
    ACT_CLOCK_IN datetime NULL,
    ACT_CLOCK_OUT datetime NULL,
    ACT_LABOR_COST decimal(23,8) NULL,
    BAD_QTY decimal(23,8) NULL,
    CLOCK_IN datetime NULL,
    CLOCK_OUT datetime NULL,
    DEPARTMENT_ID nvarchar(15) NULL,
    DESCRIPTION nvarchar(120) NULL,
    EARNING_CODE_ID nvarchar(30) NULL,
    EMPLOYEE_ID nvarchar(30) NULL,
    GOOD_QTY decimal(23,8) NULL,
    HOURLY_COST decimal(23,8) NULL,
    HOURS_BREAK decimal(23,8) NULL,
    HOURS_WORKED decimal(23,8) NULL,
    INDIRECT_ID nvarchar(30) NULL,
    OPERATION_SEQ_NO smallint NULL,
    RESOURCE_ID nvarchar(30) NULL,
    SITE_ID nvarchar(15) NULL,
    TRANSACTION_DATE datetime NULL,
    TRANSACTION_ID int NULL,
    TYPE char(1) NULL,
    UNADJ_CLOCK_IN datetime NULL,
    UNADJ_CLOCK_OUT datetime NULL,
    WORKORDER_BASE_ID varchar(30) NULL,
    WORKORDER_LOT_ID varchar(3) NULL,
    WORKORDER_SPLIT_ID varchar(3) NULL,
    WORKORDER_SUB_ID varchar(3) NULL,
    WORKORDER_TYPE char(1) NULL
);

CREATE TABLE LOCATION (
    ID nvarchar(30) NULL,
    WAREHOUSE_ID varchar(15) NULL
);

CREATE TABLE NEXT_NUMBER_GEN (
    NEXT_NUMBER nvarchar(80) NULL,
    SITE_ID nvarchar(15) NULL,
    TABLE_NAME nvarchar(80) NULL
);

CREATE TABLE OPERATION (
    ACT_RUN_HRS decimal(23,8) NULL,
    ACT_SETUP_HRS decimal(23,8) NULL,
    CALC_END_QTY decimal(23,8) NULL,
    CALC_START_QTY decimal(23,8) NULL,
    COMPLETED_QTY decimal(23,8) NULL,
    DEVIATED_QTY decimal(23,8) NULL,
    EST_ATL_BUR_COST decimal(23,8) NULL,
    EST_ATL_LAB_COST decimal(23,8) NULL,
    EST_ATL_SER_COST decimal(23,8) NULL,
    EST_TTL_BUR_COST decimal(23,8) NULL,
    EST_TTL_LAB_COST decimal(23,8) NULL,
    EST_TTL_MAT_COST decimal(23,8) NULL,
    EST_TTL_SER_COST decimal(23,8) NULL,
    RESOURCE_ID nvarchar(30) NULL,
    RUN nvarchar(80) NULL,
    RUN_HRS decimal(23,8) NULL,
    RUN_TYPE nchar(1) NULL,
    SCHED_FINISH_DATE datetime NULL,
    SEQUENCE_NO int NULL,
    SETUP_COMPLETED nvarchar(80) NULL,
    SETUP_HRS decimal(23,8) NULL,
    STATUS nvarchar(1) NULL,
    WORKORDER_BASE_ID varchar(30) NULL,
    WORKORDER_LOT_ID varchar(3) NULL,
    WORKORDER_SPLIT_ID varchar(3) NULL,
    WORKORDER_SUB_ID varchar(3) NULL,
    WORKORDER_TYPE char(1) NULL
);

CREATE TABLE PART (
    ROWID int IDENTITY(1,1) NOT NULL,
    ABC_CODE nvarchar(1) NULL,
    BUYER_USER_ID nvarchar(30) NULL,
    COMMODITY_CODE nvarchar(15) NULL,
    DESCRIPTION nvarchar(120) NULL,
    DETAIL_ONLY nvarchar(80) NULL,
    DRAWING_REV_NO nvarchar(80) NULL,
    ENGINEERING_MSTR nvarchar(3) NULL,
    FABRICATED nvarchar(1) NULL,
    FIXED_COST decimal(23,8) NULL,
    ID nvarchar(30) NULL,
    MFG_PART_ID nvarchar(30) NULL,
    PLANNER_USER_ID nvarchar(20) NULL,
    PRODUCT_CODE nvarchar(15) NULL,
    PURCHASED nvarchar(1) NULL,
    QTY_AVAILABLE_ISS decimal(23,8) NULL,
    QTY_AVAILABLE_MRP decimal(23,8) NULL,
    QTY_COMMITTED decimal(23,8) NULL,
    QTY_IN_DEMAND decimal(23,8) NULL,
    QTY_ON_HAND decimal(23,8) NULL,
    QTY_ON_ORDER decimal(23,8) NULL,
    SAFETY_STOCK_QTY decimal(23,8) NULL,
    STATUS nvarchar(1) NULL,
    STOCK_UM nvarchar(15) NULL,
    UNIT_BURDEN_COST decimal(23,8) NULL,
    UNIT_LABOR_COST decimal(23,8) NULL,
    UNIT_MATERIAL_COST decimal(23,8) NULL,
    UNIT_PRICE decimal(23,8) NULL,
    UNIT_SERVICE_COST decimal(23,8) NULL
);

CREATE TABLE PART_LOCATION (
    LOCATION_ID varchar(15) NULL,
    PART_ID varchar(30) NULL,
    QTY decimal(14,4) NULL,
    WAREHOUSE_ID varchar(15) NULL
);

CREATE TABLE PART_SITE (
    ENGINEERING_MSTR nvarchar(3) NULL,
    FABRICATED nvarchar(1) NULL,
    FIXED_COST decimal(23,8) NULL,
    PART_ID varchar(30) NULL,
    PURCHASED nvarchar(1) NULL,
    QTY_AVAILABLE_ISS decimal(23,8) NULL,
    QTY_AVAILABLE_MRP decimal(23,8) NULL,
    QTY_COMMITTED decimal(23,8) NULL,
    QTY_IN_DEMAND decimal(23,8) NULL,
    QTY_ON_HAND decimal(23,8) NULL,
    QTY_ON_ORDER decimal(23,8) NULL,
    SITE_ID nvarchar(15) NULL,
    UNIT_BURDEN_COST decimal(23,8) NULL,
    UNIT_LABOR_COST decimal(23,8) NULL,
    UNIT_MATERIAL_COST decimal(23,8) NULL,
    UNIT_PRICE decimal(23,8) NULL,
    UNIT_SERVICE_COST decimal(23,8) NULL
);

CREATE TABLE PAYABLE (
    CURRENCY_ID nvarchar(30) NULL,
    INVOICE_DATE datetime NULL,
    INVOICE_ID varchar(15) NULL,
    PAY_STATUS nvarchar(1) NULL,
    POSTING_DATE datetime NULL,
    SELL_RATE decimal(23,8) NULL,
    SITE_ID nvarchar(15) NULL,
    USER_ID nvarchar(20) NULL,
    VENDOR_ID nvarchar(15) NULL,
    VOUCHER_ID nvarchar(15) NULL
);

CREATE TABLE PAYABLE_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL,
    VOUCHER_ID nvarchar(15) NULL
);

CREATE TABLE PAYABLE_LINE (
    AMOUNT decimal(23,8) NULL,
    COST_CATEGORY decimal(23,8) NULL,
    FIXED_CHARGE nvarchar(80) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    LINE_NO smallint NULL,
    PURC_ORDER_ID nvarchar(15) NULL,
    PURC_ORDER_LINE_NO smallint NULL,
    QTY decimal(14,4) NULL,
    RECEIVER_ID nvarchar(30) NULL,
    REFERENCE nvarchar(80) NULL,
    VOUCHER_ID nvarchar(15) NULL,
    WORKORDER_BASE_ID varchar(30) NULL,
    WORKORDER_LOT_ID varchar(3) NULL,
    WORKORDER_SPLIT_ID varchar(3) NULL,
    WORKORDER_TYPE char(1) NULL
);

CREATE TABLE PAYB_LINE_CURR (
    AMOUNT decimal(23,8) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    LINE_NO smallint NULL,
    VOUCHER_ID nvarchar(15) NULL
);

CREATE TABLE PHYSICAL_COUNT (
    ADJ_GL_ACCT_ID nvarchar(30) NULL,
    DESCRIPTION nvarchar(120) NULL,
    EXTRA_TAGS_BLANK int NULL,
    ID nvarchar(30) NULL,
    LOCK_INVENTORY nvarchar(1) NULL,
    STARTING_TAG_NO int NULL,
    START_DATE datetime NULL,
    STATUS nvarchar(1) NULL,
    TAGS_PER_GROUP int NULL
);

CREATE TABLE PHYS_COUNT_TAG (
    ROWID int IDENTITY(1,1) NOT NULL,
    COUNT_DATE datetime NULL,
    COUNT_QTY decimal(23,8) NULL,
    COUNT_USER_ID nvarchar(20) NULL,
    DEPARTMENT_ID nvarchar(15) NULL,
    GROUP_NO int NULL,
    LOCATION_ID varchar(15) NULL,
    PART_ID varchar(30) NULL,
    PHYS_COUNT_ID nvarchar(30) NULL,
    PROJ_REF_SEQ_NO smallint NULL,
    PROJ_REF_SUB_ID nvarchar(3) NULL,
    RECOUNT_QTY decimal(23,8) NULL,
    RECOUNT_USER_ID nvarchar(20) NULL,
    STATUS nvarchar(1) NULL,
    STATUS_EFF_DATE datetime NULL,
    TAG_NO int NULL,
    TRACE_ID varchar(30) NULL,
    WAREHOUSE_ID varchar(15) NULL,
    WBS_CODE nvarchar(80) NULL
);

CREATE TABLE PHYS_TRACE_COUNT (
    PHYS_COUNT_ID nvarchar(30) NULL,
    SUB_COUNT_DATE datetime NULL,
    SUB_COUNT_QTY decimal(23,8) NULL,
    SUB_COUNT_USER nvarchar(80) NULL,
    SUB_RECOUNT_QTY decimal(23,8) NULL,
    SUB_RECOUNT_USER nvarchar(80) NULL,
    SUB_TAG_NO int NULL,
    SUB_TAG_TOTAL_NO int NULL,
    TAG_NO int NULL,
    TRACE_ID varchar(30) NULL
);

CREATE TABLE PRODUCT (
    CODE nvarchar(80) NULL,
    INV_BUR_GL_ACCT_ID nvarchar(30) NULL,
    INV_LAB_GL_ACCT_ID nvarchar(30) NULL,
    INV_MAT_GL_ACCT_ID nvarchar(30) NULL,
    INV_SER_GL_ACCT_ID nvarchar(30) NULL
);

CREATE TABLE PROJECT_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL,
    PROJECT_ID nvarchar(30) NULL,
    SITE_ID nvarchar(15) NULL,
    SOURCE_ID nvarchar(30) NULL,
    SOURCE_TYPE nchar(1) NULL
);

CREATE TABLE PROJECT_INFO (
    DESCRIPTION nvarchar(120) NULL,
    ID nvarchar(30) NULL,
    PROJECT_TYPE nchar(1) NULL
);

CREATE TABLE PURCHASE_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    ENTITY_ID nvarchar(5) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL,
    PURC_ORDER_ID nvarchar(15) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE PURCHASE_ORDER (
    BUYER nvarchar(15) NULL,
    CONTACT_EMAIL nvarchar(50) NULL,
    CONTACT_FIRST_NAME nvarchar(80) NULL,
    CONTACT_LAST_NAME nvarchar(80) NULL,
    CONTACT_PHONE nvarchar(20) NULL,
    CREATE_DATE datetime NULL,
    CURRENCY_ID nvarchar(30) NULL,
    DESIRED_RECV_DATE datetime NULL,
    ID nvarchar(30) NULL,
    ORDER_DATE datetime NULL,
    PRINTED_DATE datetime NULL,
    PROMISE_DATE datetime NULL,
    PROMISE_SHIP_DATE datetime NULL,
    SHIP_VIA nvarchar(40) NULL,
    SITE_ID nvarchar(15) NULL,
    STATUS nvarchar(1) NULL,
    TOTAL_AMT_ORDERED decimal(23,8) NULL,
    TOTAL_AMT_RECVD decimal(23,8) NULL,
    USER_1 nvarchar(80) NULL,
    USER_10 nvarchar(80) NULL,
    USER_2 nvarchar(80) NULL,
    USER_3 nvarchar(80) NULL,
    USER_4 nvarchar(80) NULL,
    USER_5 nvarchar(80) NULL,
    USER_6 nvarchar(80) NULL,
    USER_7 nvarchar(80) NULL,
    USER_8 nvarchar(80) NULL,
    USER_9 nvarchar(80) NULL,
    VENDOR_ID nvarchar(15) NULL
);

CREATE TABLE PURC_ORDER_LINE (
    GL_EXPENSE_ACCT_ID nvarchar(30) NULL,
    LINE_NO smallint NULL,
    PART_ID varchar(30) NULL,
    PURC_ORDER_ID nvarchar(15) NULL,
    SERVICE_ID nvarchar(15) NULL,
    TOTAL_AMT_ORDERED decimal(23,8) NULL,
    TOTAL_AMT_RECVD decimal(23,8) NULL,
    USER_1 nvarchar(80) NULL,
    USER_10 nvarchar(80) NULL,
    USER_2 nvarchar(80) NULL,
    USER_3 nvarchar(80) NULL,
    USER_4 nvarchar(80) NULL,
    USER_5 nvarchar(80) NULL,
    USER_6 nvarchar(80) NULL,
    USER_7 nvarchar(80) NULL,
    USER_8 nvarchar(80) NULL,
    USER_9 nvarchar(80) NULL
);

CREATE TABLE QUOTE (
    CONTACT_PHONE nvarchar(20) NULL,
    CREATE_DATE datetime NULL,
    CURRENCY_ID nvarchar(15) NULL,
    CUSTOMER_ID varchar(15) NULL,
    EXPECTED_WIN_DATE datetime NULL,
    EXPIRATION_DATE datetime NULL,
    FOLLOWUP_DATE datetime NULL,
    ID nvarchar(15) NULL,
    NAME nvarchar(50) NULL,
    QUOTE_DATE datetime NULL,
    SITE_ID nvarchar(15) NULL,
    STATUS nvarchar(1) NULL,
    USER_1 nvarchar(80) NULL,
    USER_10 nvarchar(80) NULL,
    USER_2 nvarchar(80) NULL,
    USER_3 nvarchar(80) NULL,
    USER_4 nvarchar(80) NULL,
    USER_5 nvarchar(80) NULL,
    USER_6 nvarchar(80) NULL,
    USER_7 nvarchar(80) NULL,
    USER_8 nvarchar(80) NULL,
    USER_9 nvarchar(80) NULL,
    USER_ID nvarchar(20) NULL
);

CREATE TABLE RECEIVABLE (
    CREATE_DATE datetime NULL,
    CURRENCY_ID nvarchar(30) NULL,
    CUSTOMER_ID varchar(15) NULL,
    DISCOUNT_GIVEN nvarchar(80) NULL,
    ENTITY_ID nvarchar(5) NULL,
    INVOICE_DATE datetime NULL,
    INVOICE_ID varchar(15) NULL,
    PAID_AMOUNT decimal(23,8) NULL,
    POSTING_DATE datetime NULL,
    PRINTED_DATE datetime NULL,
    SALESREP_ID nvarchar(15) NULL,
    SITE_ID nvarchar(15) NULL,
    STATUS nvarchar(1) NULL,
    TERMS_NET_DAYS smallint NULL,
    TOTAL_AMOUNT decimal(23,8) NULL,
    TYPE char(1) NULL,
    USER_ID nvarchar(20) NULL,
    ZERO_DATE datetime NULL
);

CREATE TABLE RECEIVABLE_CURR (
    BUY_RATE decimal(23,8) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    INVOICE_ID varchar(15) NULL,
    SELL_RATE decimal(23,8) NULL
);

CREATE TABLE RECEIVABLE_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    ENTITY_ID nvarchar(5) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    INVOICE_ID varchar(15) NULL,
    POSTING_STATUS nchar(1) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE RECEIVABLE_LINE (
    AMOUNT decimal(23,8) NULL,
    CUST_ORDER_ID varchar(15) NULL,
    CUST_ORDER_LINE_NO smallint NULL,
    INVOICE_ID varchar(15) NULL,
    PACKLIST_ID nvarchar(15) NULL,
    PACKLIST_LINE_NO int NULL,
    QTY decimal(14,4) NULL,
    REFERENCE nvarchar(80) NULL
);

CREATE TABLE RECEIVER (
    ID nvarchar(30) NULL,
    RECEIVED_DATE datetime NULL,
    USER_ID nvarchar(20) NULL
);

CREATE TABLE RECEIVER_LINE (
    INSPECT_QTY decimal(23,8) NULL,
    LINE_NO smallint NULL,
    LOCATION_ID varchar(15) NULL,
    PURC_ORDER_ID nvarchar(15) NULL,
    PURC_ORDER_LINE_NO smallint NULL,
    RECEIVED_QTY decimal(23,8) NULL,
    RECEIVER_ID nvarchar(30) NULL,
    TRANSACTION_ID int NULL,
    WAREHOUSE_ID varchar(15) NULL
);

CREATE TABLE RECV_MEMO_APPLY (
    APPLY_AMOUNT decimal(23,8) NULL,
    apply_date datetime NULL,
    INV_INVOICE_ID nvarchar(30) NULL
);

CREATE TABLE REQUIREMENT (
    ROWID int IDENTITY(1,1) NOT NULL,
    ACT_BURDEN_COST decimal(23,8) NULL,
    ACT_LABOR_COST decimal(23,8) NULL,
    ACT_MATERIAL_COST decimal(23,8) NULL,
    ACT_SERVICE_COST decimal(23,8) NULL,
    BURDEN_PERCENT decimal(23,8) NULL,
    BURDEN_PER_UNIT decimal(23,8) NULL,
    CALC_QTY decimal(23,8) NULL,
    EST_BURDEN_COST decimal(23,8) NULL,
    EST_LABOR_COST decimal(23,8) NULL,
    EST_MATERIAL_COST decimal(23,8) NULL,
    EST_SERVICE_COST decimal(23,8) NULL,
    FIXED_QTY decimal(23,8) NULL,
    ISSUED_QTY decimal(23,8) NULL,
    OPERATION_SEQ_NO smallint NULL,
    PART_ID varchar(30) NULL,
    PIECE_NO smallint NULL,
    QTY_PER decimal(23,8) NULL,
    QTY_PER_TYPE decimal(23,8) NULL,
    REQUIRED_DATE datetime NULL,
    STATUS nvarchar(1) NULL,
    SUBORD_WO_SUB_ID nvarchar(3) NULL,
    UNIT_BURDEN_COST decimal(23,8) NULL,
    UNIT_LABOR_COST decimal(23,8) NULL,
    UNIT_MATERIAL_COST decimal(23,8) NULL,
    UNIT_SERVICE_COST decimal(23,8) NULL,
    USAGE_UM nvarchar(80) NULL,
    WORKORDER_BASE_ID varchar(30) NULL,
    WORKORDER_LOT_ID varchar(3) NULL,
    WORKORDER_SPLIT_ID varchar(3) NULL,
    WORKORDER_SUB_ID varchar(3) NULL,
    WORKORDER_TYPE char(1) NULL
);

CREATE TABLE REVALUE (
    ID nvarchar(30) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE REVALUE_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL,
    REVALUE_ID nvarchar(30) NULL
);

CREATE TABLE REVENUE_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL,
    PROJECT_ID nvarchar(30) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE RMA (
    CREATE_DATE datetime NULL,
    CUSTOMER_ID varchar(15) NULL,
    CUSTOMER_PO_REF nvarchar(40) NULL,
    ID nvarchar(15) NULL,
    IS_WARRANTY nvarchar(1) NULL,
    LAST_RECEIVED_DATE datetime NULL,
    LAST_SHIPPED_DATE datetime NULL,
    NEW_CUST_ORDER_ID nvarchar(15) NULL,
    ORG_CUST_ORDER_ID nvarchar(15) NULL,
    PACKLIST_ID nvarchar(15) NULL,
    RETURN_REASON_CODE nvarchar(15) NULL,
    RETURN_TO_ORIG nvarchar(1) NULL,
    SHIP_FROM_ORIG nvarchar(1) NULL,
    SHIP_IMMEDIATE nvarchar(1) NULL,
    SITE_ID nvarchar(15) NULL,
    STATUS nvarchar(1) NULL,
    TYPE nvarchar(1) NULL
);

CREATE TABLE sec_user (
    username nvarchar(80) NULL
);

CREATE TABLE SERVICE_RECEIPT (
    ACT_BURDEN_COST decimal(23,8) NULL,
    ACT_FREIGHT decimal(23,8) NULL,
    ACT_SERVICE_COST decimal(23,8) NULL,
    DESCRIPTION nvarchar(120) NULL,
    OPERATION_SEQ_NO smallint NULL,
    PURC_ORDER_ID nvarchar(15) NULL,
    PURC_ORDER_LINE_NO smallint NULL,
    SERVICE_ID nvarchar(15) NULL,
    SERVICE_PART_ID nvarchar(30) NULL,
    TRANSACTION_DATE datetime NULL,
    TRANSACTION_ID int NULL,
    WORKORDER_BASE_ID varchar(30) NULL,
    WORKORDER_LOT_ID varchar(3) NULL,
    WORKORDER_SPLIT_ID varchar(3) NULL,
    WORKORDER_SUB_ID varchar(3) NULL,
    WORKORDER_TYPE char(1) NULL
);

CREATE TABLE SHIPMENT_DETAIL (
    ACT_BURDEN_COST decimal(23,8) NULL,
    ACT_LABOR_COST decimal(23,8) NULL,
    ACT_MATERIAL_COST decimal(23,8) NULL,
    ACT_SERVICE_COST decimal(23,8) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    CUST_ORDER_ID varchar(15) NULL,
    CUST_ORDER_LINE_NO smallint NULL,
    DIST_NO smallint NULL,
    PART_ID varchar(30) NULL,
    PRODUCT_CODE nvarchar(15) NULL,
    REFERENCE nvarchar(80) NULL
);

CREATE TABLE SHIPMENT_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    CUST_ORDER_ID varchar(15) NULL,
    DIST_NO smallint NULL,
    ENTITY_ID nvarchar(5) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_DATE datetime NULL,
    POSTING_STATUS nchar(1) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE SHIPPER (
    ACT_FREIGHT decimal(23,8) NULL,
    CREATE_DATE datetime NULL,
    CUST_ORDER_ID varchar(15) NULL,
    INVOICE_ID varchar(15) NULL,
    PACKLIST_ID nvarchar(15) NULL,
    SELL_RATE decimal(15,8) NULL,
    SHIPPED_DATE datetime NULL,
    SHIP_VIA nvarchar(40) NULL,
    SITE_ID nvarchar(15) NULL,
    STATUS nvarchar(1) NULL,
    USER_ID nvarchar(20) NULL
);

CREATE TABLE SHIPPER_LINE (
    CUST_ORDER_ID varchar(15) NULL,
    CUST_ORDER_LINE_NO smallint NULL,
    GL_REVENUE_ACCT_ID nvarchar(30) NULL,
    LINE_NO smallint NULL,
    MISC_REFERENCE nvarchar(80) NULL,
    PACKLIST_ID nvarchar(15) NULL,
    SERVICE_CHARGE_ID nvarchar(30) NULL,
    SHIPPED_QTY decimal(23,8) NULL,
    TRADE_DISC_PERCENT decimal(6,3) NULL,
    TRANSACTION_ID int NULL,
    UNIT_PRICE decimal(23,8) NULL
);

CREATE TABLE SHOP_GROUP (
    SUB_RESOURCE_ID nvarchar(30) NULL
);

CREATE TABLE SHOP_RESOURCE (
    AFB_GL_ACCT_ID nvarchar(30) NULL,
    AFC_GL_ACCT_ID nvarchar(30) NULL,
    DESCRIPTION nvarchar(120) NULL,
    ID nvarchar(30) NULL
);

CREATE TABLE SITE (
    ENTITY_ID nvarchar(5) NULL,
    ID nvarchar(30) NULL,
    site_ nvarchar(80) NULL,
    STATUS nvarchar(1) NULL
);

CREATE TABLE SPLIT_TRANS (
    ROWID int IDENTITY(1,1) NOT NULL,
    ACT_BURDEN_COST decimal(23,8) NULL,
    ACT_LABOR_COST decimal(23,8) NULL,
    ACT_MATERIAL_COST decimal(23,8) NULL,
    ACT_SERVICE_COST decimal(23,8) NULL,
    FROM_WO_BASE_ID nvarchar(30) NULL,
    FROM_WO_LOT_ID nvarchar(3) NULL,
    FROM_WO_SEQ_NO int NULL,
    FROM_WO_SPLIT_ID nvarchar(3) NULL,
    FROM_WO_SUB_ID nvarchar(30) NULL,
    FROM_WO_TYPE nchar(1) NULL,
    OPER_QTY decimal(23,8) NULL,
    QTY decimal(14,4) NULL,
    TO_WO_BASE_ID nvarchar(30) NULL,
    TO_WO_LOT_ID nvarchar(3) NULL,
    TO_WO_SEQ_NO int NULL,
    TO_WO_SPLIT_ID nvarchar(3) NULL,
    TO_WO_SUB_ID nvarchar(30) NULL,
    TO_WO_TYPE nchar(1) NULL,
    TRANSACTION_DATE datetime NULL
);

CREATE TABLE SYSUSERAUTH (
    NAME nvarchar(50) NULL
);

CREATE TABLE TRACE (
    ROWID int IDENTITY(1,1) NOT NULL,
    ID nvarchar(30) NULL,
    IN_QTY decimal(23,8) NULL,
    NUMBERING_ID nvarchar(30) NULL,
    OUT_QTY decimal(23,8) NULL,
    PART_ID varchar(30) NULL
);

CREATE TABLE TRACE_INV_TRANS (
    ROWID int IDENTITY(1,1) NOT NULL,
    COSTED_QTY decimal(14,4) NULL,
    CREATE_DATE datetime NULL,
    PART_ID varchar(30) NULL,
    QTY decimal(14,4) NULL,
    TRACE_ID varchar(30) NULL,
    TRANSACTION_ID int NULL
);

CREATE TABLE TRACE_PROFILE (
    ROWID int IDENTITY(1,1) NOT NULL,
    APPLY_TO_ADJ nvarchar(80) NULL,
    APPLY_TO_ISSUE nvarchar(80) NULL,
    APPLY_TO_REC nvarchar(80) NULL,
    PART_ID varchar(30) NULL
);

CREATE TABLE USER_DEF_FIELDS (
    DATE_VAL datetime NULL,
    DOCUMENT_ID nvarchar(30) NULL,
    ID nvarchar(30) NULL,
    LABEL nvarchar(80) NULL,
    PROGRAM_ID nvarchar(30) NULL,
    STRING_VAL nvarchar(80) NULL,
    TAB_ID nvarchar(30) NULL
);

CREATE TABLE USER_SITE (
    DEFAULT_SITE nchar(1) NULL,
    SITE_ID nvarchar(15) NULL,
    USER_ID nvarchar(20) NULL,
    VIEWABLE_SITES nvarchar(80) NULL
);

CREATE TABLE VENDOR (
    CITY nvarchar(30) NULL,
    CONTACT_EMAIL nvarchar(50) NULL,
    COUNTRY nvarchar(50) NULL,
    ID nvarchar(30) NULL,
    NAME nvarchar(50) NULL,
    PAYMENT_METHOD nvarchar(80) NULL,
    PRIORITY nvarchar(80) NULL,
    STATE nvarchar(10) NULL
);

CREATE TABLE VENDOR_BANK (
    ACCOUNT_NO int NULL,
    ADDR_1 nvarchar(80) NULL,
    ADDR_2 nvarchar(80) NULL,
    ADDR_3 nvarchar(80) NULL,
    BANK_ID nvarchar(30) NULL,
    BRANCH_ID nvarchar(30) NULL,
    CITY nvarchar(30) NULL,
    COUNTRY nvarchar(50) NULL,
    COUNTRY_ID nvarchar(30) NULL,
    DESCRIPTION nvarchar(120) NULL,
    IBAN nvarchar(80) NULL,
    IS_DEFAULT nvarchar(80) NULL,
    NAME nvarchar(50) NULL,
    STATE nvarchar(10) NULL,
    SWIFT nvarchar(80) NULL,
    VENDOR_ID nvarchar(15) NULL,
    ZIPCODE nvarchar(80) NULL
);

CREATE TABLE VENDOR_CONTACT (
    CONTACT_EMAIL nvarchar(50) NULL,
    CONTACT_NO int NULL,
    VENDOR_ID nvarchar(15) NULL
);

CREATE TABLE VEND_CONT_EML_DOC (
    CONTACT_NO int NULL,
    DOCUMENT_TYPE varchar(3) NULL,
    VENDOR_ID nvarchar(15) NULL
);

CREATE TABLE WAREHOUSE (
    ID nvarchar(30) NULL,
    SITE_ID nvarchar(15) NULL
);

CREATE TABLE WIP_BALANCE (
    BURDEN_AMOUNT decimal(23,8) NULL,
    BUR_GL_ACCT_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    LABOR_AMOUNT decimal(23,8) NULL,
    LAB_GL_ACCT_ID nvarchar(30) NULL,
    MATERIAL_AMOUNT decimal(23,8) NULL,
    MAT_GL_ACCT_ID nvarchar(30) NULL,
    POSTING_DATE datetime NULL,
    SERVICE_AMOUNT decimal(23,8) NULL,
    SER_GL_ACCT_ID nvarchar(30) NULL,
    SITE_ID nvarchar(15) NULL,
    WORKORDER_BASE_ID varchar(30) NULL,
    WORKORDER_LOT_ID varchar(3) NULL,
    WORKORDER_SPLIT_ID varchar(3) NULL,
    WORKORDER_SUB_ID varchar(3) NULL,
    WORKORDER_TYPE char(1) NULL
);

CREATE TABLE WIP_ISSUE_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    ENTITY_ID nvarchar(5) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL,
    SITE_ID nvarchar(15) NULL,
    WORKORDER_BASE_ID varchar(30) NULL,
    WORKORDER_LOT_ID varchar(3) NULL,
    WORKORDER_SPLIT_ID varchar(3) NULL
);

CREATE TABLE WIP_RECEIPT_DIST (
    AMOUNT decimal(23,8) NULL,
    AMOUNT_TYPE nvarchar(80) NULL,
    BATCH_ID nvarchar(30) NULL,
    CURRENCY_ID nvarchar(30) NULL,
    ENTITY_ID nvarchar(5) NULL,
    GL_ACCOUNT_ID nvarchar(30) NULL,
    POSTING_STATUS nchar(1) NULL,
    SITE_ID nvarchar(15) NULL,
    WORKORDER_BASE_ID varchar(30) NULL,
    WORKORDER_LOT_ID varchar(3) NULL,
    WORKORDER_SPLIT_ID varchar(3) NULL
);

CREATE TABLE WORK_ORDER (
    ROWID int IDENTITY(1,1) NOT NULL,
    ACT_BURDEN_COST decimal(23,8) NULL,
    ACT_LABOR_COST decimal(23,8) NULL,
    ACT_MATERIAL_COST decimal(23,8) NULL,
    ACT_SERVICE_COST decimal(23,8) NULL,
    BASE_ID varchar(30) NULL,
    CLOSE_DATE datetime NULL,
    COMMODITY_CODE nvarchar(15) NULL,
    CREATE_DATE datetime NULL,
    DESIRED_QTY decimal(23,8) NULL,
    DESIRED_RLS_DATE datetime NULL,
    DESIRED_WANT_DATE datetime NULL,
    EST_BURDEN_COST decimal(23,8) NULL,
    EST_LABOR_COST decimal(23,8) NULL,
    EST_MATERIAL_COST decimal(23,8) NULL,
    EST_SERVICE_COST decimal(23,8) NULL,
    LOT_ID varchar(3) NULL,
    PART_ID varchar(30) NULL,
    PRINTED_DATE datetime NULL,
    PRODUCT_CODE nvarchar(15) NULL,
    RECEIVED_QTY decimal(23,8) NULL,
    SITE_ID nvarchar(15) NULL,
    SPLIT_ID varchar(3) NULL,
    STATUS nvarchar(1) NULL,
    SUB_ID varchar(3) NULL,
    TYPE char(1) NULL,
    WAREHOUSE_ID varchar(15) NULL
);
