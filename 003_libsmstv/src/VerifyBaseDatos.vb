''' <summary>
''' Brings an existing database schema up to date by probing for tables and columns and adding the
''' ones that are missing, all through one clsBBDD instance. The probe helpers detect existence by
''' running a query and treating any exception as absence. The create helpers build Jet DDL strings
''' and report failure as False. verificar applies a fixed sequence: Respuestas, then
''' RespuestasMovil, whose foreign key needs Respuestas, then mensajes.contestado. After that comes
''' config. The remaining upgrades run only when config was absent, so they happen once per
''' database.
''' </summary>
Public Class VerifyBaseDatos
    ''' <summary>
    ''' Every probe and DDL statement of this class runs through this single instance.
    ''' </summary>
    Dim bbdd As New clsBBDD
    Public Sub New()
    End Sub

    Public Sub verificar(ByVal version As String)
        If existeTabla("Respuestas") = False Then
            If crearTabla("Respuestas") = True Then
                ' The default argument "1" is appended as " Default 1", as with every non-empty
                ' default here.
                crearCampo("Respuestas", "idrespuesta", "Identity", "1")
                crearCampo("Respuestas", "idwindow", "long", "1")
                crearCampo("Respuestas", "texto", "text(255)", "1")
                crearCampo("Respuestas", "fecha", "datetime", "")
                crearCampo("Respuestas", "log", "memo", "")
                ' The key is added after the columns exist; every table gets an index named
                ' primaryKey.
                crearClavePrimaria("Respuestas", "idrespuesta")
            End If
        End If
        If existeTabla("RespuestasMovil") = False Then
            If crearTabla("RespuestasMovil") = True Then
                crearCampo("RespuestasMovil", "idrespuesta", "long", "1")
                crearCampo("RespuestasMovil", "movil", "text(20)", "1")
                ' Deleting a Respuestas row also deletes its RespuestasMovil rows; this statement
                ' goes through Consulta and its outcome is not checked.
                bbdd.Consulta("ALTER TABLE RespuestasMovil ADD FOREIGN KEY (idrespuesta) REFERENCES respuestas(idrespuesta) ON DELETE CASCADE")
            End If
        End If

        ' Older databases gain the contestado flag with default 0, so existing messages start as
        ' not answered.
        If existeCampo("mensajes", "contestado") = False Then
            crearCampo("mensajes", "contestado", "bit", "0")
        End If

        ' An absent config table marks a database that has not yet had the upgrades below. A new
        ' config table is seeded with bbddVersion 1 and HayFiltros 0.
        If existeTabla("config") = False Then
            If crearTabla("config") = True Then
                crearCampo("config", "clave", "text(25)", "")
                crearCampo("config", "valor", "text(250)", "")
                bbdd.Consulta("insert into config (clave, valor) values ('bbddVersion','1')")
                bbdd.Consulta("insert into config (clave, valor) values ('HayFiltros','0')")
            End If
            ' Removes the WindowsFiltros constraint from filtros before the new tables are added.
            bbdd.Consulta("alter table filtros drop  constraint WindowsFiltros")
            Dim retorno As String
            If existeTabla("multimedia") = False Then
                If crearTabla("multimedia") = True Then
                    crearCampo("multimedia", "idmultimedia", "Identity", "1")
                    crearCampo("multimedia", "idwindow", "long", "1")
                    crearCampo("multimedia", "idtipo", "byte", "0")
                    crearCampo("multimedia", "ruta", "text(255)", "1")
                    crearClavePrimaria("multimedia", "idmultimedia")
                    ' Multimedia rows are removed together with their windows row.
                    bbdd.Consulta("ALTER TABLE multimedia ADD FOREIGN KEY (idwindow) REFERENCES windows(idwindow) ON DELETE CASCADE")
                Else
                    retorno = retorno & "Error en actualización."
                End If
            End If
            If existeTabla("listanegra") = False Then
                If crearTabla("listanegra") = True Then
                    crearCampo("listanegra", "movil", "text(25)", "1")
                    crearClavePrimaria("listanegra", "movil")
                Else
                    retorno = retorno & "Error en actualización."
                End If

            End If
            ' Each windows column is added only if its probe fails, and none gets a default.
            If existeCampo("windows", "VerMovil") = False Then crearCampo("windows", "VerMovil", "bit", "")
            If existeCampo("windows", "VerFecha") = False Then crearCampo("windows", "VerFecha", "bit", "")
            If existeCampo("windows", "HayMultimedia") = False Then crearCampo("windows", "HayMultimedia", "bit", "")
            If existeCampo("windows", "TiempoMultimedia") = False Then crearCampo("windows", "TiempoMultimedia", "byte", "")
            If existeCampo("windows", "IniciarMensaje") = False Then crearCampo("windows", "IniciarMensaje", "text(25)", "")
            If existeCampo("windows", "NumWindows") = False Then crearCampo("windows", "NumWindows", "byte", "")
            If existeCampo("windows", "TiempoExposicion") = False Then crearCampo("windows", "TiempoExposicion", "integer", "")
        End If
    End Sub
    ''' <summary>
    ''' For "Respuestas" this runs "select top 1 * from Respuestas". Any failure, not only a missing
    ''' table, reads as False.
    ''' </summary>
    Public Function existeTabla(ByVal tablename As String) As Boolean
        Try
            bbdd.Consulta2("select top 1 * from " & tablename)
        Catch
            Return (False)
        End Try
        Return (True)
    End Function
    Public Function existeCampo(ByVal tablename As String, ByVal campo As String) As Boolean
        Try
            ' A missing column makes the select fail, so for a table that exists, False means the
            ' column is absent.
            bbdd.Consulta2("select top 1 " & campo & " from " & tablename)
        Catch
            Return (False)
        End Try
        Return (True)
    End Function
    Public Function crearTabla(ByVal tableName As String) As Boolean
        Try
            ' Creates a table with no columns; callers add them afterwards with crearCampo.
            bbdd.Consulta2("create table " & tableName)
        Catch
            Return (False)
        End Try
        Return (True)
    End Function
    Public Function borrarTabla(ByVal tableName As String) As Boolean
        Try
            ' Returns False if the drop fails, for instance when the table does not exist.
            bbdd.Consulta2("drop table " & tableName)
        Catch
            Return (False)
        End Try
        Return (True)
    End Function
    ''' <summary>
    ''' Builds, for example, "ALTER TABLE mensajes ADD COLUMN contestado bit Default 0" from
    ''' ("mensajes", "contestado", "bit", "0"); an empty default adds no Default clause. Returns
    ''' False on any error.
    ''' </summary>
    Public Function crearCampo(ByVal tableName As String, ByVal campo As String, ByVal tipo As String, ByVal vDefault As String) As Boolean
        Try
            bbdd.Consulta2("ALTER TABLE " & tableName & " ADD COLUMN " & campo & " " & tipo & IIf(vDefault = "", "", " Default " & vDefault))
        Catch
            Return (False)
        End Try
        Return (True)
    End Function
    Public Function borrarCampo(ByVal tableName As String, ByVal campo As String) As Boolean
        Try
            ' Returns False if the column cannot be dropped.
            bbdd.Consulta2("ALTER TABLE " & tableName & " drop COLUMN " & campo)
        Catch
            Return (False)
        End Try
        Return (True)
    End Function
    Public Function crearClavePrimaria(ByVal tableName As String, ByVal campo As String) As Boolean
        Try
            ' WITH PRIMARY makes this Jet index the table's primary key; it fails if the table
            ' already has one.
            bbdd.Consulta2("CREATE INDEX primaryKey on " & tableName & "(" & campo & ") WITH PRIMARY")
        Catch
            Return (False)
        End Try
        Return (True)
    End Function
End Class
