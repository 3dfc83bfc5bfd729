-- The admission requisitions that the page lists and closes.
CREATE TABLE IF NOT EXISTS ip_admission_requisition (
    vrq_slno         serial PRIMARY KEY,
    ho_code          text NOT NULL,
    vrq_type         text NOT NULL,       -- 'AdmissionRequest' or 'OBRequest'
    vrd_date         timestamp NOT NULL,  -- requisition date
    vrd_visitdate    timestamp,
    pt_no            text,
    ptc_ptname       text,
    referred_to      text,
    referred_by      text,
    vrc_remarks      text,
    vrc_close        char(1) NOT NULL DEFAULT 'N',
    vrc_closeduscode text,
    vrc_closeddate   timestamp
);
