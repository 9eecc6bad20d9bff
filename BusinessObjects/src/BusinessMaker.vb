Option Strict Off
Imports IBusinessObjects
Imports System.Data
Imports System.IO
Imports System.Runtime.Remoting

''' <summary>
''' Kept alive by the remoting runtime; holds every published session in its arrays so they stay
''' referenced for the life of the server.
''' </summary>
Public Class BusinessMaker
    Inherits MarshalByRefObject
    Implements IBusinessObjects.IBusinessMaker

    ''' <summary>
    ''' Only sessions whose login succeeded are stored here; EntornosCount_ equals the number of
    ''' filled slots.
    ''' </summary>
    Private Entornos_() As Entorno
    Private EntornosCount_ As Integer
    Private ReadOnly EntornosLock As New Object
    Private Shared ReadOnly LogLock As New Object

    Private Sistemas_() As Sistema
    Private SistemasCount_ As Integer
    Private ReadOnly SistemasLock As New Object

    ''' <summary>
    ''' The file name is appended directly, so APP_PATH must already end with a path separator.
    ''' </summary>
    Public Shared ArchLog As String = Comunes.Enter.Util.Comunes.FuncionesComunes.APP_PATH & "EGServer.log"
    Public Shared ArchINI As String = Comunes.Enter.Util.Comunes.FuncionesComunes.APP_PATH & "Bases.ini"

    'This method overrides the lifetime service system to prevent it
    'from expiring. The MarshalByRefObject has a lifetime service
    'that terminates connections that are inactive for more than five minutes
    'When that happens, the server loses information about what accounts have
    'been loaded. The remote object can't even service GetSummary calls
    'because it wouldn't have access to the account list, which is allocated
    'at runtime.

    'By returning null we instruct the runtime not to expire this object

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' A partir de un dt, devuelvo un valor en un datatable
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <returns></returns>
    ''' <remarks>Hice esto para sacar lo que esta consultado en la tabla de ini</remarks>
    Public Function GetEntornos(dt As DataTable) As DataTable Implements IBusinessMaker.GetEntornos
        Dim archi As String = ArchINI
        Dim dtSalida As DataTable = Nothing

        'Busco las secciones en ese archivo
        Return Comunes.Enter.Util.Comunes.FuncionesComunes.LeerSeccionesEnDataTable(archi, dtSalida)
    End Function

    ''' <summary>
    ''' Returns two NOMBRE/VALOR rows: ESTADO=OK and OSVERSION. Lowercase item access works
    ''' because DataTable column lookup ignores case.
    ''' </summary>
    Function GetInfo() As DataTable Implements IBusinessMaker.GetInfo

        Dim dtSalida As New DataTable
        dtSalida.Columns.Add("NOMBRE", Type.GetType("System.String"))
        dtSalida.Columns.Add("VALOR", Type.GetType("System.String"))
        Dim dr As DataRow

        dr = dtSalida.NewRow
        dr.Item("nombre") = "ESTADO"
        dr.Item("valor") = "OK"
        dtSalida.Rows.Add(dr)

        Dim version As OperatingSystem
        version = Environment.OSVersion
        dr = dtSalida.NewRow
        dr.Item("nombre") = "OSVERSION"
        dr.Item("valor") = version.VersionString
        dtSalida.Rows.Add(dr)

        Return dtSalida

    End Function


    ''' <summary>
    ''' Returns the published name "Entorno_&lt;guid&gt;", or an empty string when login fails,
    ''' so callers must check for empty.
    ''' </summary>
    Public Function MakeEntorno(ByVal dt As DataTable) As String Implements IBusinessMaker.MakeEntorno
        'reedito entorno
        Dim RemoteObject As MarshalByRefObject
        ' A new GUID per call keeps each published name distinct from every earlier one.
        Dim GD As Guid = Guid.NewGuid
        Dim Name As String
        Dim E As Entorno
        E = DT2Entorno(dt)
        Name = "Entorno_" & GD.ToString

        ' Only a logged-in environment is published, so a failed login leaves nothing
        ' reachable remotely.
        If E.Logueado Then
            RemoteObject = E
            RemotingServices.Marshal(RemoteObject, Name)
            ' Grows by one slot per session: the third session makes bounds 0..2 and the count
            ' 3.
            SyncLock EntornosLock
                ReDim Preserve Entornos_(EntornosCount_)
                Entornos_(EntornosCount_) = E
                EntornosCount_ = EntornosCount_ + 1
            End SyncLock
        Else
            Name = ""
            E = Nothing
        End If

        Return Name

    End Function

    ''' <summary>
    ''' Reads name/value rows SECCION, LOGIN and CLAVE; other names are ignored and a repeated
    ''' name overwrites the earlier value. With a null table, no values are read before login.
    ''' </summary>
    Private Function DT2Entorno(ByVal dt As DataTable) As Entorno
        Dim dr As DataRow
        Dim E As New Entorno
        Dim strParam As String

        'DataTable con Nombre/Valor con los parametros del SERVER y el Usuario

        If Not dt Is Nothing Then
            For Each dr In dt.Rows
                ' The name comparison is case-sensitive.
                strParam = dr.Item("nombre").ToString
                If strParam = "SECCION" Then
                    E.Server = Comunes.Enter.Util.Comunes.FuncionesComunes.LeerValor(ArchINI, dr.Item("valor").ToString, "Server", "localhost")
                    E.Base = Comunes.Enter.Util.Comunes.FuncionesComunes.LeerValor(ArchINI, dr.Item("valor").ToString, "Base", "SINBASE.FDB")
                    E.User = Comunes.Enter.Util.Comunes.FuncionesComunes.LeerValor(ArchINI, dr.Item("valor").ToString, "User", "SYSDBA")
                    E.Pass = "<DB_PASSWORD>"
                ElseIf strParam = "LOGIN" Then
                    E.Usuario.LOGIN_ = dr.Item("valor").ToString
                ElseIf strParam = "CLAVE" Then
                    E.Usuario.CLAVE_ = dr.Item("valor").ToString
                End If
            Next
        End If

        SyncLock LogLock
            File.AppendAllText(ArchLog, Now.ToString & "-Intento loguear: " & vbCrLf & "Server: " & E.Server & vbCrLf & "Base: " & E.Base & vbCrLf & "User: " & E.User & vbCrLf & "Login: " & E.Usuario.LOGIN_)
        End SyncLock
        E.LogIn(E.Usuario.LOGIN_, E.Usuario.CLAVE_)
        SyncLock LogLock
            File.AppendAllText(ArchLog, Now.ToString & "-Logueado con exito: " & vbCrLf & "Server: " & E.Server & vbCrLf & "Base: " & E.Base & vbCrLf & "User: " & E.User & vbCrLf & "Login: " & E.Usuario.LOGIN_)
        End SyncLock

        E.ArchLog = ArchLog
        E.ArchINI = ArchINI
        Return E

    End Function

    ''' <summary>
    ''' Same flow as MakeEntorno, but the published object is a Sistema built on the
    ''' environment; the environment itself is neither published nor stored.
    ''' </summary>
    Public Function MakeSistema(ByVal dt As DataTable) As String Implements IBusinessMaker.MakeSistema
        'reedito Sistema

        Dim RemoteObject As MarshalByRefObject
        Dim GD As Guid = Guid.NewGuid
        Dim Name As String
        Dim E As Entorno
        Dim S As Sistema

        E = DT2Entorno(dt)
        Name = "Sistema_" & GD.ToString

        If E.Logueado Then
            S = New Sistema(E)
            RemoteObject = S
            RemotingServices.Marshal(RemoteObject, Name)
            SyncLock SistemasLock
                ReDim Preserve Sistemas_(SistemasCount_)
                Sistemas_(SistemasCount_) = S
                SistemasCount_ = SistemasCount_ + 1
            End SyncLock
        Else
            Name = ""
            E = Nothing
        End If

        Return Name

    End Function


End Class
