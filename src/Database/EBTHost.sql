-- The tables of the CDP EBT host service. Safe to run again: it creates what is missing.

CREATE TABLE IF NOT EXISTS system_parameter (
    id integer PRIMARY KEY,
    ebt_host_password varchar(100) NOT NULL,
    retry_count integer NOT NULL,
    timeout_seconds numeric(9, 2) NOT NULL,
    ebt_host_url varchar(400) NOT NULL
);

-- The EBT host stand-in of stubs/ebthost on this machine, with the password it expects.
INSERT INTO system_parameter (id, ebt_host_password, retry_count, timeout_seconds, ebt_host_url)
VALUES (1, 'ebthost-password', 3, 30, 'https://localhost:8443/UniversalInterface')
ON CONFLICT (id) DO NOTHING;

-- One row a session of the clinic system; its log-in writes them.
CREATE TABLE IF NOT EXISTS active_session (
    session_id uuid PRIMARY KEY,
    insert_dt timestamp NOT NULL DEFAULT now()
);

CREATE TABLE IF NOT EXISTS ebt_message_log (
    id uuid PRIMARY KEY,
    incf_id uuid NOT NULL,
    ebt_message_type_cd varchar(10) NOT NULL,
    ebt_message_dt timestamptz NOT NULL,
    ebt_message_contents_xml text NOT NULL,
    insert_stfp_id uuid NOT NULL,
    insert_dt timestamp NOT NULL
);

CREATE TABLE IF NOT EXISTS ebt_message_log_response (
    id uuid PRIMARY KEY,
    ebtml_id uuid NOT NULL REFERENCES ebt_message_log (id),
    resend_dt timestamptz,
    disposition_dt timestamptz NOT NULL,
    disposition_cd varchar(4) NOT NULL,
    ebt_host_return_cd varchar(10),
    ebt_message_response_contents_xml text,
    insert_stfp_id uuid NOT NULL,
    insert_dt timestamp NOT NULL
);

CREATE TABLE IF NOT EXISTS laptop_diffgram (
    id uuid PRIMARY KEY,
    dataset_nm varchar(100) NOT NULL,
    dataset_version varchar(50),
    diffgram bytea NOT NULL,
    insert_dt timestamp NOT NULL,
    update_dt timestamp NOT NULL
);

CREATE TABLE IF NOT EXISTS error_log (
    id uuid PRIMARY KEY,
    session_id uuid NOT NULL,
    step_count integer NOT NULL,
    source varchar(200) NOT NULL,
    message text NOT NULL,
    stack_trace text,
    insert_dt timestamp NOT NULL
);
