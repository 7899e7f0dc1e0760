-- H2502MT database: the masters and the detail tables that the program reads.
-- Codes are integers, dates are yyyymmdd integers, amounts are numeric.

CREATE TABLE msg (              -- messages (FncGET_MSG)
    msg_no  integer PRIMARY KEY,
    msg     text    NOT NULL
);

CREATE TABLE sname (            -- name master (その他名)
    kaisya  integer NOT NULL,
    main    integer NOT NULL,
    sub     bigint  NOT NULL,
    nm1     text    NOT NULL DEFAULT '',
    nm2     text    NOT NULL DEFAULT '',
    value1  numeric NOT NULL DEFAULT 0,
    PRIMARY KEY (kaisya, main, sub)
);

CREATE TABLE systm (            -- system master: first month of the fiscal year, closing day
    kaisya  integer PRIMARY KEY,
    hajime  integer NOT NULL,   -- 期首 (month 1-12)
    sime    integer NOT NULL    -- 締日 (1-28, 0 or 31 for the month end)
);

CREATE TABLE tenpo  (kaisya integer NOT NULL, cd integer NOT NULL, name text NOT NULL, PRIMARY KEY (kaisya, cd));
CREATE TABLE bumon  (kaisya integer NOT NULL, cd integer NOT NULL, name text NOT NULL, PRIMARY KEY (kaisya, cd));
CREATE TABLE maker  (kaisya integer NOT NULL, cd integer NOT NULL, name text NOT NULL, PRIMARY KEY (kaisya, cd));
CREATE TABLE siire  (kaisya integer NOT NULL, cd integer NOT NULL, name text NOT NULL, PRIMARY KEY (kaisya, cd));
CREATE TABLE kisetu (kaisya integer NOT NULL, cd integer NOT NULL, name text NOT NULL, PRIMARY KEY (kaisya, cd));

CREATE TABLE hinban (           -- product numbers
    kaisya  integer NOT NULL,
    maker   integer NOT NULL,
    hinban  text    NOT NULL,
    name    text    NOT NULL,
    bumon   integer NOT NULL,   -- アイテム
    siire   integer NOT NULL,
    dbnri   integer NOT NULL DEFAULT 0,
    bunri   integer NOT NULL DEFAULT 0,
    class   integer NOT NULL DEFAULT 0,
    kisetu  integer NOT NULL DEFAULT 0,
    report  integer NOT NULL DEFAULT 0,
    kosu    integer NOT NULL DEFAULT 1,   -- unit quantity
    PRIMARY KEY (kaisya, maker, hinban)
);

-- Detail rows. urtzm: sales, sitzm: purchases, idotz: stock movements, whose kind (kbn)
-- is 1 opening stock, 7 received from purchase, 8 transfer in, 9 return in, 10 adjustment in,
-- 11 sold, 12 transfer out; quantities and amounts are positive, the fetch gives each kind its sign.
CREATE TABLE urtzm (
    tenpo integer NOT NULL, hiduke integer NOT NULL, maker integer NOT NULL, hinban text NOT NULL,
    color integer NOT NULL DEFAULT 0, size integer NOT NULL DEFAULT 0, syohn bigint NOT NULL DEFAULT 0,
    tanto integer NOT NULL DEFAULT 0, tokui integer NOT NULL DEFAULT 0, regi integer NOT NULL DEFAULT 0,
    kosu numeric NOT NULL, genka numeric NOT NULL, baika numeric NOT NULL
);
CREATE TABLE sitzm (LIKE urtzm);
CREATE TABLE idotz (LIKE urtzm, kbn integer NOT NULL);
CREATE INDEX urtzm_idx_3 ON urtzm (hiduke, tenpo);
CREATE INDEX sitzm_idx_3 ON sitzm (hiduke, tenpo);
CREATE INDEX idotz_idx_3 ON idotz (hiduke, tenpo);
