-- YD6022: stock transfers between stores, the masters that name them, and the print sequence.
CREATE TABLE m_tenpo (tenpo_cd integer PRIMARY KEY, tenpo_nm varchar(40) NOT NULL);
CREATE TABLE m_busyo (busyo_cd integer PRIMARY KEY, busyo_nm varchar(40) NOT NULL);
CREATE TABLE m_syohn (syohn_cd bigint PRIMARY KEY, syohn_nm varchar(60) NOT NULL);
CREATE TABLE t_idou (
  idou_date date NOT NULL,
  out_tenpo integer NOT NULL,
  out_busyo integer NOT NULL,
  in_tenpo integer NOT NULL,
  in_busyo integer NOT NULL,
  syohn bigint NOT NULL,
  kosu integer NOT NULL,
  dkei numeric(12) NOT NULL
);
CREATE SEQUENCE print_seq;
