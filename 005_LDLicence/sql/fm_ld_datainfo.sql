-- The licence table read by LDLicence.ApexClass: the columns its queries name.
create table fm_ld_datainfo (
    companycode           varchar(10),
    responselic           text,
    upload_apex_file      varchar(200),
    upload_apex_file_size varchar(50),
    file_content          bytea,
    lastused_date         timestamp,
    no_ofdays_extended    integer,
    extended_date         timestamp,
    valid_uptodate        timestamp,
    maxupdated_path       varchar(500),
    maxupdated_date       timestamp,
    maxupdated_count      integer
);
