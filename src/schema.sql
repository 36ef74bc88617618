-- The catalogue database (dat.xdat): the table that the program's SQL reads and writes. Measures and weight are
-- numbers and usu_datlib a date (ISO text, yyyy-MM-dd), so that the grid keeps its formats.
CREATE TABLE referencias (
  pk INTEGER PRIMARY KEY,
  codpro TEXT, modelo TEXT, linha TEXT, usu_subgrupo TEXT,
  usu_ref1 TEXT, usu_ref2 TEXT, usu_ref3 TEXT, usu_ref4 TEXT,
  montadora TEXT, n_original TEXT, aplica TEXT, usu_modelocat TEXT,
  diam_int REAL, diam_ext REAL, diam_ext2 REAL, altura_h REAL, altura_h2 REAL,
  usu_orient TEXT, usu_mp_curta TEXT, usu_datlib DATE,
  clafis TEXT, codbar TEXT, pesbru REAL, ordem INTEGER,
  referencia1 TEXT, referencia2 TEXT, referencia3 TEXT, referencia4 TEXT, n_original2 TEXT
);
