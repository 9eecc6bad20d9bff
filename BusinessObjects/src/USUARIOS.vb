' Keeps one user record of twelve columns, moving values between public fields and a single-row
' table. The constructor defines each column's type, nullability and string length, makes NUMERO
' the primary key and tags three columns with the table and column they point to. SetTable
' replaces the table's contents with one row built from the fields. SetProperty fills the fields
' from a given row or, when none is given, from the table's first row.
Option Explicit On 

Public Class USUARIOS

    Inherits Tabla

    ''' <summary>
    ''' NUMERO_ and the other Int16 fields are value types that start at 0 and are never Nothing, so
    ''' SetTable fills even the nullable HABILI and ESROOT columns with a number.
    ''' </summary>
    Public NUMERO_ As Int16 ' Key - Int16 - Not Null
    Public LOGIN_ As String ' String(10) - Not Null
    Public NOMBRE_ As String ' String(40) - Not Null
    Public CLAVE_ As String ' String(40) - Not Null
    Public AREA_ As Int16 ' Int16 - Not Null
    Public HABILI_ As Int16 ' Int16
    Public UNINEG_ As Int16 ' Int16 - Not Null
    Public ESROOT_ As Int16 ' Int16
    Public PATH_ As String ' String(200)
    Public URL_ As String ' String(200)
    Public DEPOSI_ As Int16 ' Int16 - Not Null
    Public EMAIL_ As String ' String(40)

    Public Overrides Sub SetTable()
        ' Clearing first means the table holds at most this one row; if an assignment fails, such
        ' as a 41-character NOMBRE_ against its MaxLength of 40, the table is left empty.
        MyBase.Rows.Clear()
        Dim rTabla As DataRow = Me.NewRow
        rTabla.Item("NUMERO") = Me.NUMERO_
        rTabla.Item("LOGIN") = Me.LOGIN_
        rTabla.Item("NOMBRE") = Me.NOMBRE_
        rTabla.Item("CLAVE") = Me.CLAVE_
        rTabla.Item("AREA") = Me.AREA_
        rTabla.Item("HABILI") = Me.HABILI_
        rTabla.Item("UNINEG") = Me.UNINEG_
        rTabla.Item("ESROOT") = Me.ESROOT_
        rTabla.Item("PATH") = Me.PATH_
        rTabla.Item("URL") = Me.URL_
        rTabla.Item("DEPOSI") = Me.DEPOSI_
        rTabla.Item("EMAIL") = Me.EMAIL_
        ' Not Null and primary-key rules are checked as the row is added, after the Clear has
        ' removed any row that could share its NUMERO.
        MyBase.Rows.Add(rTabla)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Failures are passed on to the caller, and fields set before the failing column keep
        ' their new values.
        Try
            ' With r ByRef, a variable passed in as Nothing comes back holding the table's first
            ' row.
            If r Is Nothing Then
                r = MyBase.Rows(0)
            End If
            ' Columns are read by name, so a row from a table lacking any of these names throws at
            ' that column.
            Me.NUMERO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("NUMERO"))
            Me.LOGIN_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("LOGIN"))
            Me.NOMBRE_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("NOMBRE"))
            Me.CLAVE_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("CLAVE"))
            Me.AREA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("AREA"))
            Me.HABILI_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("HABILI"))
            Me.UNINEG_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("UNINEG"))
            Me.ESROOT_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("ESROOT"))
            Me.PATH_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("PATH"))
            Me.URL_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("URL"))
            Me.DEPOSI_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("DEPOSI"))
            Me.EMAIL_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("EMAIL"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "USUARIOS"
        '
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        ' NUMERO gets no MaxLength or starting value because length limits apply only to string
        ' columns and the Int16 field already defaults to 0.
        Me.Columns("NUMERO").AllowDBNull = False
        '
        Me.Columns.Add("LOGIN", System.Type.GetType("System.String"))
        Me.Columns("LOGIN").AllowDBNull = False
        Me.Columns("LOGIN").MaxLength = 10
        Me.LOGIN_ = ""
        '
        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = False
        Me.Columns("NOMBRE").MaxLength = 40
        Me.NOMBRE_ = ""
        '
        Me.Columns.Add("CLAVE", System.Type.GetType("System.String"))
        Me.Columns("CLAVE").AllowDBNull = False
        Me.Columns("CLAVE").MaxLength = 40
        Me.CLAVE_ = ""
        '
        Me.Columns.Add("AREA", System.Type.GetType("System.Int16"))
        Me.Columns("AREA").AllowDBNull = False
        '
        Me.Columns.Add("HABILI", System.Type.GetType("System.Int16"))
        Me.Columns("HABILI").AllowDBNull = True
        '
        Me.Columns.Add("UNINEG", System.Type.GetType("System.Int16"))
        Me.Columns("UNINEG").AllowDBNull = False
        '
        Me.Columns.Add("ESROOT", System.Type.GetType("System.Int16"))
        Me.Columns("ESROOT").AllowDBNull = True
        '
        Me.Columns.Add("PATH", System.Type.GetType("System.String"))
        Me.Columns("PATH").AllowDBNull = True
        Me.Columns("PATH").MaxLength = 200
        Me.PATH_ = ""
        '
        Me.Columns.Add("URL", System.Type.GetType("System.String"))
        Me.Columns("URL").AllowDBNull = True
        Me.Columns("URL").MaxLength = 200
        Me.URL_ = ""
        '
        Me.Columns.Add("DEPOSI", System.Type.GetType("System.Int16"))
        Me.Columns("DEPOSI").AllowDBNull = False
        '
        Me.Columns.Add("EMAIL", System.Type.GetType("System.String"))
        Me.Columns("EMAIL").AllowDBNull = True
        Me.Columns("EMAIL").MaxLength = 40
        Me.EMAIL_ = ""
        '
        Dim pk(0) As DataColumn
        ' Making NUMERO the primary key also makes it unique and non-null for any row in this
        ' table.
        pk(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = pk
        ' AREA, DEPOSI and UNINEG are tagged with keys naming the AREAS, DEPOSITOS and
        ' UNIDADNEGOCIO tables and the value NUMERO as their column; these are metadata only, and
        ' nothing here checks that the referenced numbers exist.
        Me.Columns("AREA").ExtendedProperties.Add("TF->AREAS", "NUMERO")
        Me.Columns("DEPOSI").ExtendedProperties.Add("TF->DEPOSITOS", "NUMERO")
        Me.Columns("UNINEG").ExtendedProperties.Add("TF->UNIDADNEGOCIO", "NUMERO")
        '
    End Sub

End Class
