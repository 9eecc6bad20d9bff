''' <summary>
''' Ayudas de las pruebas: la raiz del repositorio y bases Firebird nuevas hechas con
''' db/crear_base.sh sobre el servidor que prepara db/setup.sh.
''' </summary>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Public Module Base
    Public Const CarpetaBases As String = "/var/lib/firebird/3.0/data/"
    Public Const ClaveSysdba As String = "<db-password>"

    Public Function Raiz() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(d.FullName, "Suite.slnx"))
            d = d.Parent
        Loop
        Return d.FullName
    End Function

    ''' <summary>Crea (o rehace) la base TEST_nombre.FDB desde db/schema.sql y los datos dados.</summary>
    Public Function CrearBase(ByVal nombre As String, ByVal ParamArray datos() As String) As String
        Dim ruta As String = CarpetaBases & "TEST_" & nombre & ".FDB"
        Dim args As String = "db/crear_base.sh " & ruta
        For Each d As String In datos
            args &= " " & d
        Next
        Dim p As New ProcessStartInfo("bash", args)
        p.WorkingDirectory = Raiz()
        p.UseShellExecute = False
        p.RedirectStandardError = True
        Using pr As Process = Process.Start(p)
            Dim err As String = pr.StandardError.ReadToEnd()
            pr.WaitForExit()
            If pr.ExitCode <> 0 Then Throw New Exception("crear_base.sh: " & err)
        End Using
        Return ruta
    End Function

    ''' <summary>Un Entorno conectado como SYSDBA a la base dada.</summary>
    Public Function Conectar(ByVal ruta As String) As Entorno
        Dim en As New Entorno
        en.Server = "localhost"
        en.Base = ruta
        en.User = "SYSDBA"
        en.Pass = ClaveSysdba
        en.Conectar()
        Return en
    End Function

    ''' <summary>Un Entorno sobre una base nueva con los datos de ejemplo y los de tests/comprobantes.sql.</summary>
    Public Function ConComprobantes(ByVal nombre As String) As Entorno
        Return Conectar(CrearBase(nombre, "db/ejemplo.sql", "tests/comprobantes.sql"))
    End Function

    Public Function PuertoLibre() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        PuertoLibre = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>Arranca un programa y espera su primera linea de salida.</summary>
    Public Function Arrancar(ByVal programa As String, ByVal args As String, ByVal carpeta As String) As Process
        Dim psi As New ProcessStartInfo(programa, args)
        psi.WorkingDirectory = carpeta
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Dim p As Process = Process.Start(psi)
        If p.StandardOutput.ReadLine() Is Nothing Then Throw New Exception(programa & " " & args & " no arranco.")
        Return p
    End Function
End Module
