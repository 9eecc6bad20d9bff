''' <summary>
''' Contratos que el servidor de remoting publica y que los clientes (Comunes.Servidor,
''' CacheDataPage) usan sin conocer las clases de BusinessObjects.
''' </summary>
Public Interface IEntorno
    Function GetNumber(ByVal str As String) As Integer
    Function Query(ByVal str As String) As DataTable
    Function QueryFillSchema(ByVal str As String) As DataTable
End Interface

Public Interface IBusinessMaker
    Function GetEntornos(ByVal dt As DataTable) As DataTable
    Function GetInfo() As DataTable
    Function MakeEntorno(ByVal dt As DataTable) As String
    Function MakeSistema(ByVal dt As DataTable) As String
End Interface

Public Interface ISistema
    Function EstadisticaVentasContables() As DataTable
    Function GetIncrementalFind(ByVal Nombre As String, ByVal Tex As String, Optional ByVal Max As Integer = 10) As DataTable
End Interface
