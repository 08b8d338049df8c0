''' <summary>
''' Names clsConexion uses for its lot and series work and for the folio queries. gc_db is the
''' database of the session (AppUtilities.AppTitle) and gc_CadenaCierre closes the quoted series.
''' The lot queries themselves are not in the project: each is its own name.
''' </summary>
Public Module Constantes
    ''' <summary>The title of a name column (002's folio lists).</summary>
    Public Const Nombre As String = "Nombre"

    ''' <summary>An activity's due state in 001's workflow view: 0 none, then overdue and expired.</summary>
    Public Enum General As Byte
        Ninguno = 0
        Vencido = 1
        Expirado = 2
    End Enum

    Friend Const SerieLote As String = "SerieLote"
    Friend Const DetalleDocumentosSinInventario As String = "DetalleDocumentosSinInventario"
    Friend Const busqLoteSerie As String = "busqLoteSerie"
    Friend Const gc_CadenaCierre As String = "'"

    Friend ReadOnly Property gc_db As String
        Get
            Return AppUtilities.AppTitle
        End Get
    End Property
End Module

''' <summary>The flags of a product's lot and identifier handling (1 = yes).</summary>
Friend Module Recursos
    Friend Enum prGeneraIdentificadores As Byte
        NoGeneraIdentificadores = 0
        SiGeneraIdentificadores = 1
    End Enum

    Friend Enum prManejaNumeroSerie As Byte
        NoManeja = 0
        SiManeja = 1
    End Enum
End Module

''' <summary>
''' The revision of the database the library works with (DatabaseSync requires 202), shown after a
''' window's title; and the two ends of the shipping-order filter of clsLineaFlujoTrabajo, which
''' add no condition of their own.
''' </summary>
Friend Module Revision
    Friend Const RevisionFuenteDatos As String = "202"
    Friend Const FiltroSuperior As String = "1 = 1 "
    Friend Const FiltroInferior As String = ""
End Module

''' <summary>clsConexion.TipoConexion: 1 is a local link (the 'Local case of OpenConnection).</summary>
Public Enum enTipoConexion As Byte
    Local = 1
End Enum

''' <summary>
''' A named text of 001's grids (the column format of a sum row). The text is missing from this
''' copy: it holds its own name.
''' </summary>
Public NotInheritable Class clsConstantes
    Public Const dcStringFormatoDecimales As String = "dcStringFormatoDecimales"
End Class
