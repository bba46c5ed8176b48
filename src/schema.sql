-- Tables that the program reads: the maker master and the messages that FncGET_MSG reads.
CREATE TABLE IF NOT EXISTS MAKER (
    KAISYA  integer NOT NULL,
    CD      integer,
    NM      varchar(40),
    KANA    varchar(40),
    OYACD   integer
);
CREATE TABLE IF NOT EXISTS MESSAGE (
    MSG_KBN integer NOT NULL,
    MSG_NO  integer NOT NULL,
    MSG_1   varchar(200),
    PRIMARY KEY (MSG_KBN, MSG_NO)
);
INSERT INTO MESSAGE VALUES (16, 16, '開始コードが終了コードより大きくなっています。')
    ON CONFLICT DO NOTHING;
