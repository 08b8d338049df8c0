Namespace Estructuras
    ''' <summary>How a transfer between warehouses is costed (celEmpresa.CostoTraspasoAlmacen).</summary>
    Public Enum acCosteoTraspaso As Byte
        UltimoCostoEntrada = 1
    End Enum

    ''' <summary>States of a shipping order, a work order and a customer return, as the workflow reads them.</summary>
    Public Enum enEstadoOrdenEmbarque As Byte
        CanceladoPendienteAutorizacion = 1
    End Enum

    Public Enum enEstadoOrdenTrabajo As Byte
        Cancelado = 1
    End Enum

    Public Enum enEstadoDevolucionCliente As Byte
        Autorizado = 2
    End Enum
End Namespace
