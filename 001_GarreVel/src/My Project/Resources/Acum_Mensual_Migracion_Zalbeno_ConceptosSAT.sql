-- Monthly accumulated amounts of a company and year, by worker and SAT concept key
-- (REFERENCIA_SAT), for the months in @MESES, limited to the concepts that the conditionals
-- book names.
SELECT A.CLAVE_TRABAJADOR, A.RFC_TRABAJADOR, A.RFC_EMPRESA, A.ANIO,
       A.REFERENCIA_SAT AS CLAVE_CONCEPTO, A.TIPO,
       M.MES, SUM(M.IMPORTE) AS IMPORTE
FROM dbAcum_M_Zalbeno A
CROSS APPLY (VALUES (1, A.Enero), (2, A.Febrero), (3, A.Marzo), (4, A.Abril), (5, A.Mayo), (6, A.Junio),
                    (7, A.Julio), (8, A.Agosto), (9, A.Septiembre), (10, A.Octubre), (11, A.Noviembre), (12, A.Diciembre)) M(MES, IMPORTE)
WHERE A.clave_empresa = '@CLAVE_EMPRESA'
  AND A.ANIO = @YEAR
  AND M.MES IN (@MESES)
  AND A.CLAVE_CONCEPTO IN (SELECT C.Condicional FROM TRABACUM_M_CONSULT C)
GROUP BY A.CLAVE_TRABAJADOR, A.RFC_TRABAJADOR, A.RFC_EMPRESA, A.ANIO, A.REFERENCIA_SAT, A.TIPO, M.MES
ORDER BY A.CLAVE_TRABAJADOR, CLAVE_CONCEPTO, M.MES
