Namespace BusinessLayer

    ' The fixed catalogues that the install creates and fills (InsertProcessDefault), each
    ' naming its tables; the escolaridad catalogue has a header and a detail table.

    Public Class CLS_dbCATRESPALDOSBAL
        Inherits CLS_CatalogoFijo_BAL

        ''' <summary>
        ''' Each catalogue class only passes its table names to the base. CreaEstructura then calls
        ''' CLS_PRILAZAZalbenoDAL.CreaTabla once per name, in the order given here.
        ''' </summary>
        Public Sub New()
            MyBase.New("dbCATRESPALDOS")
        End Sub

    End Class

    ''' <summary>
    ''' Errors from CreaEstructura are prefixed with the runtime type name, so a failure here reads
    ''' "CLS_dbFESTIVOSBAL.CreaEstructura: " followed by the DAL's message.
    ''' </summary>
    Public Class CLS_dbFESTIVOSBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbFESTIVOS")
        End Sub

    End Class

    Public Class CLS_dbINSTITUCIONESBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbINSTITUCIONES")
        End Sub

    End Class

    Public Class CLS_dbPOLIZA_PATHBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            ' The table name keeps its mixed case, "dbPOLIZA_Path", although the class name is all
            ' upper case.
            MyBase.New("dbPOLIZA_Path")
        End Sub

    End Class

    Public Class CLS_dbRECIBOSBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbRECIBOS")
        End Sub

    End Class

    Public Class CLS_dbREFUNICABAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbREFUNICA")
        End Sub

    End Class

    ''' <summary>
    ''' dbRESPALDOS and dbCATRESPALDOS are separate tables, each created only through its own class.
    ''' </summary>
    Public Class CLS_dbRESPALDOSBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbRESPALDOS")
        End Sub

    End Class

    Public Class CLS_dbTABLASISRBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbTABLASISR")
        End Sub

    End Class

    Public Class CLS_dbTITULOSREBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbTITULOSRE")
        End Sub

    End Class

    ''' <summary>
    ''' The "dt" or "db" prefix is part of the table name and is passed on exactly as written.
    ''' </summary>
    Public Class CLS_dtENTIDADESBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dtENTIDADES")
        End Sub

    End Class

    Public Class CLS_dbCON_CONFIGBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbCON_CONFIG")
        End Sub

    End Class

    Public Class CLS_dbCAT_BANCOSBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbCAT_BANCOS")
        End Sub

    End Class

    ''' <summary>
    ''' This is the only catalogue with two tables.
    ''' </summary>
    Public Class CLS_dtENC_ESCOLARIDADBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            ' The header table is created before the detail table. Because one Try wraps the whole
            ' loop, a failure on dtENC_ESCOLARIDAD stops before dtDET_ESCOLARIDAD is attempted.
            MyBase.New("dtENC_ESCOLARIDAD", "dtDET_ESCOLARIDAD")
        End Sub

    End Class

    ''' <summary>
    ''' dbCAMPOS_DEM, dbDEMCONFIG and dbDEMRENGLON each belong to a separate class, so creating one
    ''' does not create the others. Any order among them is up to the caller.
    ''' </summary>
    Public Class CLS_dbCAMPOS_DEMBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbCAMPOS_DEM")
        End Sub

    End Class

    Public Class CLS_dbDEMCONFIGBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbDEMCONFIG")
        End Sub

    End Class

    Public Class CLS_dbDEMRENGLONBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbDEMRENGLON")
        End Sub

    End Class

    ''' <summary>
    ''' dbCAT_BANCOS_SAT is a table separate from dbCAT_BANCOS, with its own class.
    ''' </summary>
    Public Class CLS_dbCAT_BANCOS_SATBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbCAT_BANCOS_SAT")
        End Sub

    End Class

    Public Class CLS_dbCODIGOSPOSTALESBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbCODIGOSPOSTALES")
        End Sub

    End Class

    Public Class CLS_dbMETODOPAGOBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbMETODOPAGO")
        End Sub

    End Class

    Public Class CLS_dbMODOOPERACIONBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbMODOOPERACION")
        End Sub

    End Class

    Public Class CLS_dbORIGENRECURSOSBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbORIGENRECURSOS")
        End Sub

    End Class

    Public Class CLS_dbPERCDEDUSATBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbPERCDEDUSAT")
        End Sub

    End Class

    Public Class CLS_dbREGIMENCONTRATABAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbREGIMENCONTRATA")
        End Sub

    End Class

    Public Class CLS_dbREGIMENFISCALSATBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbREGIMENFISCALSAT")
        End Sub

    End Class

    ''' <summary>
    ''' The three STPS catalogues pass mixed-case names (dbSTPSOcupaciones, dbSTPSProbatorios,
    ''' dbSTPSTematicas), unlike their upper-case class names.
    ''' </summary>
    Public Class CLS_dbSTPSOCUPACIONESBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbSTPSOcupaciones")
        End Sub

    End Class

    Public Class CLS_dbSTPSOPROBATORIOSBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbSTPSProbatorios")
        End Sub

    End Class

    Public Class CLS_dbSTPSTEMATICASBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbSTPSTematicas")
        End Sub

    End Class

    Public Class CLS_dbTIPOSCONTRATOSSATBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbTIPOSCONTRATOSSAT")
        End Sub

    End Class

    Public Class CLS_dbTIPOSJORNADASBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbTIPOSJORNADAS")
        End Sub

    End Class

    Public Class CLS_dbUMABAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbUMA")
        End Sub

    End Class

    Public Class CLS_dtCRITERIOSISRBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dtCRITERIOSISR")
        End Sub

    End Class

    Public Class CLS_dtRAMAIMSSBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dtRAMAIMSS")
        End Sub

    End Class

    Public Class CLS_dtSECUELASBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dtSECUELAS")
        End Sub

    End Class

    Public Class CLS_dtTPORIESGOBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            ' The table name has a lower-case "o": dtTPoRIESGO.
            MyBase.New("dtTPoRIESGO")
        End Sub

    End Class

    ''' <summary>
    ''' This class creates the table dbTIPOSPAGO, whose name differs from the class name, so search
    ''' by the table name.
    ''' </summary>
    Public Class CLS_dbTIPOPAGOBAL
        Inherits CLS_CatalogoFijo_BAL

        Public Sub New()
            MyBase.New("dbTIPOSPAGO")
        End Sub

    End Class

End Namespace
