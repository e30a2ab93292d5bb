-- Monthly accumulated amounts of a company and year, by worker and payroll concept, for the
-- months in @MESES (a list of month numbers), mapped through the concept rules and limited to
-- the concepts that the conditionals book names.
SELECT A.CLAVE_TRABAJADOR, A.RFC_TRABAJADOR, A.RFC_EMPRESA, A.ANIO,
       ISNULL(D.CLAVE_CONCEPTO, A.CLAVE_CONCEPTO) AS CLAVE_CONCEPTO,
       ISNULL(D.CONCEPTO, A.DESCRIPCION) AS DESCRIPCION,
       ISNULL(D.TIPO, A.TIPO) AS TIPO,
       M.MES, SUM(M.IMPORTE) AS IMPORTE
FROM dbAcum_M_Zalbeno A
CROSS APPLY (VALUES (1, A.Enero), (2, A.Febrero), (3, A.Marzo), (4, A.Abril), (5, A.Mayo), (6, A.Junio),
                    (7, A.Julio), (8, A.Agosto), (9, A.Septiembre), (10, A.Octubre), (11, A.Noviembre), (12, A.Diciembre)) M(MES, IMPORTE)
LEFT JOIN dbRulesConcepts R ON R.CLAVE_CONCEPTO = A.CLAVE_CONCEPTO
LEFT JOIN dbRulesConceptsDet D ON D.NUM_DOC = R.NUM_DOC
WHERE A.clave_empresa = '@CLAVE_EMPRESA'
  AND A.ANIO = @YEAR
  AND M.MES IN (@MESES)
  AND A.CLAVE_CONCEPTO IN (SELECT C.Condicional FROM TRABACUM_M_CONSULT C)
GROUP BY A.CLAVE_TRABAJADOR, A.RFC_TRABAJADOR, A.RFC_EMPRESA, A.ANIO,
         ISNULL(D.CLAVE_CONCEPTO, A.CLAVE_CONCEPTO), ISNULL(D.CONCEPTO, A.DESCRIPCION), ISNULL(D.TIPO, A.TIPO), M.MES
ORDER BY A.CLAVE_TRABAJADOR, CLAVE_CONCEPTO, M.MES
