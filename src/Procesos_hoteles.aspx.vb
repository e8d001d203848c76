Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Collections.ObjectModel
Public Class Procesos_hoteles
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Paths are built by plain concatenation, so this base must keep its trailing separator. For
    ''' example, "C:\adjuntos_hoteles\" + "123" gives "C:\adjuntos_hoteles\123". The setting
    ''' "rutaAdjuntos" of Web.config, where there is one, is used instead.
    ''' </summary>
    Public str_rutFileNew As String = If(System.Configuration.ConfigurationManager.AppSettings("rutaAdjuntos"), "C:\adjuntos_hoteles\")
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing session value compares as False, so requests without a login session are
        ' redirected.
        If Session("bitLogin") = True Then
            CargaVariable()
        Else
            Response.Redirect("login.aspx")
        End If
    End Sub
    ''' <summary>
    ''' Runs on every request, postbacks included, so the lookup fields stay read-only. Only the
    ''' booking file number can be typed.
    ''' </summary>
    Public Sub CargaVariable()
        inp_factqvID.Disabled = True
        inp_odnpagoID.Disabled = True
        inp_clienteID.Disabled = True
        inp_proveeID.Disabled = True
        inp_paxID.Disabled = True
        inp_fecinID.Disabled = True
        inp_fecoutID.Disabled = True
    End Sub
    'Buscar datos hotel
    Public Sub datosHoteles(strexp As String)
        Dim adaptador As SqlDataAdapter
        Dim tablea As DataTable
        Dim sqlINa As String

        Dim hot_cliente As String = Nothing
        Dim hot_hotel As String = Nothing
        Dim hot_check_in As String = Nothing
        Dim hot_check_out As String = Nothing
        sqlINa = Nothing
        '' Conexión directa con SQL SERVER mediante instrucciones SQL
        ' Cadena con instrucciones SQL
        sqlINa = "select No_expediente, Cliente, Hotel, Fecha_Check_In, Fecha_Check_Out from dbo.Ficha_Hoteles " _
        & "where No_expediente = @exp"
        'Assignar el origen de datos y cadena de conexión a un adaptador
        adaptador = New SqlDataAdapter(sqlINa, Constantes._str_Conexion)
        ' The booking file number goes in as a parameter, never into the SQL text.
        adaptador.SelectCommand.Parameters.AddWithValue("@exp", strexp)


        'Crear un nuevo objeto que almacenara la ejecución del try
        tablea = New DataTable
        ' Only the first matching row is shown. The fields are emptied first, so with no row, or on a
        ' query error, no earlier booking's values are left in them.
        Me.inp_clienteID.Value = ""
        Me.inp_proveeID.Value = ""
        Me.inp_fecinID.Value = ""
        Me.inp_fecoutID.Value = ""
        Try
            'Llenar el origen de datos
            adaptador.Fill(tablea)

            'Si el origen de datos tiene datos
            If tablea.Rows.Count > 0 Then
                'Obtener valors y almacenalor en la variables
                hot_cliente = tablea.Rows(0)(1).ToString()
                hot_hotel = tablea.Rows(0)(2).ToString()
                hot_check_in = tablea.Rows(0)(3).ToString()
                hot_check_out = tablea.Rows(0)(4).ToString()
                'Dar valor ala información de las controles
                Me.inp_clienteID.Value = hot_cliente
                Me.inp_proveeID.Value = hot_hotel
                Me.inp_fecinID.Value = hot_check_in
                Me.inp_fecoutID.Value = hot_check_out
            End If


        Catch ex As Exception
            'Si hay un error
            dv_successID.Visible = False
            dv_errorID.Visible = True
            lbl_errorID.Text = "Error. : " + ex.ToString
        End Try
    End Sub
    Public Sub datospax(strexp As String)
        Dim adaptador As SqlDataAdapter
        Dim tablea As DataTable
        Dim sqlINa As String

        Dim hot_nombre As String = Nothing
        Dim hot_apellido As String = Nothing
        sqlINa = Nothing
        '' Conexión directa con SQL SERVER mediante instrucciones SQL
        ' Cadena con instrucciones SQL
        sqlINa = "select No_expediente, Nombres, Apellido from dbo.Acompanantes_Hoteles " _
        & "where No_expediente = @exp"

        'Assignar el origen de datos y cadena de conexión a un adaptador
        adaptador = New SqlDataAdapter(sqlINa, Constantes._str_Conexion)
        adaptador.SelectCommand.Parameters.AddWithValue("@exp", strexp)

        'Crear un nuevo objeto que almacenara la ejecución del try
        tablea = New DataTable
        Me.inp_paxID.Value = ""
        Try
            'Llenar el origen de datos
            adaptador.Fill(tablea)

            'Si el origen de datos tiene datos
            If tablea.Rows.Count > 0 Then
                'Obtener valors y almacenalor en la variables
                hot_nombre = tablea.Rows(0)(1).ToString()
                hot_apellido = tablea.Rows(0)(2).ToString()

                'Dar valor ala información de las controles
                Me.inp_paxID.Value = hot_nombre + " " + hot_apellido
            End If


        Catch ex As Exception
            'Si hay un error
            dv_successID.Visible = False
            dv_errorID.Visible = True
            lbl_errorID.Text = "Error. : " + ex.ToString
        End Try
    End Sub
    Public Sub datosfact(strexp As String)
        Dim adaptador As SqlDataAdapter
        Dim tablea As DataTable
        Dim sqlINa As String

        Dim hot_facturaqv As String = Nothing
        Dim hot_ordenpago As String = Nothing
        sqlINa = Nothing

        '' Conexión directa con SQL SERVER mediante instrucciones SQL
        ' Cadena con instrucciones SQL
        sqlINa = "select No_expediente, No_Factura, No_Orden from dbo.Facturacion_Hoteles " _
        & "where No_expediente = @exp"
        'Assignar el origen de datos y cadena de conexión a un adaptador

        adaptador = New SqlDataAdapter(sqlINa, Constantes._str_Conexion)
        adaptador.SelectCommand.Parameters.AddWithValue("@exp", strexp)

        'Crear un nuevo objeto que almacenara la ejecución del try
        tablea = New DataTable
        Me.inp_factqvID.Value = ""
        Me.inp_odnpagoID.Value = ""
        Try
            'Llenar el origen de datos
            adaptador.Fill(tablea)

            'Si el origen de datos tiene datos
            If tablea.Rows.Count > 0 Then
                'Obtener valors y almacenalor en la variables
                hot_facturaqv = tablea.Rows(0)(1).ToString()
                hot_ordenpago = tablea.Rows(0)(2).ToString()
                'Dar valor ala información de las controles
                Me.inp_factqvID.Value = hot_facturaqv
                Me.inp_odnpagoID.Value = hot_ordenpago
            End If

        Catch ex As Exception
            'Si hay un error
            dv_successID.Visible = False
            dv_errorID.Visible = True
            lbl_errorID.Text = "Error. : " + ex.ToString
        End Try
    End Sub
    Public Sub ListarArchivos(strexp As String)
        Dim dtarchivos As DataTable
        Dim fileList As ReadOnlyCollection(Of String)
        Dim fileList2 As ReadOnlyCollection(Of String) = Nothing
        fileList = Nothing

        Dim strnameArch As String
        Dim result2() As String
        result2 = Nothing
        strnameArch = Nothing
        Dim str_rutExp As String = Nothing

        dtarchivos = New DataTable
        ' An empty booking file number gives the base folder itself, which still passes the
        ' containment check.
        str_rutExp = str_rutFileNew + strexp 'Ruta directorio hotel
        dtarchivos.Columns.AddRange(New DataColumn() {New DataColumn("archivo", GetType(String))}) 'agrega columnas al datatble
        'Aplicar ruta a la busqueda de archivos en el directorio
        If RutaDentroDeBase(str_rutExp) AndAlso My.Computer.FileSystem.DirectoryExists(str_rutExp) Then
            'Realizar el conteo
            fileList = My.Computer.FileSystem.GetFiles(str_rutExp + Path.DirectorySeparatorChar)

            ' The first listing only tests that the folder has files. The loop uses a second
            ' listing of the same folder.
            If fileList.Count >= 1 Then
                fileList2 = My.Computer.FileSystem.GetFiles(str_rutExp)

                For Each filelc As String In fileList2
                    result2 = Split(filelc, Path.DirectorySeparatorChar)
                    ' The last segment is the file name. For example, "C:\adjuntos_hoteles\123\a.pdf"
                    ' splits into "C:", "adjuntos_hoteles", "123", "a.pdf".
                    strnameArch = result2(UBound(result2))
                    dtarchivos.Rows.Add(strnameArch)
                Next
                'Dar valor ala información de las controles, asignar la variable a el gridview
                Grdvw_archID.DataSource = dtarchivos
                Grdvw_archID.DataBind()
            End If
        Else
            ' Only a missing folder, or one outside the base, reports an error, and the list is
            ' emptied so no earlier booking's files stay in it. An empty folder just skips binding.
            Grdvw_archID.DataSource = dtarchivos
            Grdvw_archID.DataBind()
            dv_successID.Visible = False
            dv_errorID.Visible = True
            lbl_errorID.Text = "No existe el directorio."
        End If

    End Sub
    Public Sub CargarArchivo()
        Dim str_rutfile As String = Nothing
        'Verificar que el directorio principal exista
        If My.Computer.FileSystem.DirectoryExists(str_rutFileNew) Then
            'Verificar si se selecciono un archivo para adjuntar
            If File_archID.HasFile Then
                Try
                    str_rutfile = str_rutFileNew + txt_expID.Text
                    ' GetFileName drops any directory part sent with the client file name, keeping
                    ' only the last segment.
                    Dim str_nomArch As String = Path.GetFileName(File_archID.FileName)
                    ' The booking folder and the final file path are both checked, so a file name
                    ' cannot point outside the base folder.
                    If Not RutaDentroDeBase(str_rutfile) OrElse String.IsNullOrEmpty(str_nomArch) _
                        OrElse Not RutaDentroDeBase(str_rutfile + Path.DirectorySeparatorChar + str_nomArch) Then
                        dv_successID.Visible = False
                        dv_errorID.Visible = True
                        lbl_errorID.Text = "No existe el directorio."
                        Exit Sub
                    End If
                    'Verificar si ya existe el directorio a crear
                    If My.Computer.FileSystem.DirectoryExists(str_rutFileNew + txt_expID.Text) = False Then
                        'Crear directorio
                        My.Computer.FileSystem.CreateDirectory(str_rutfile)
                    End If
                    'Adjuntar archivo
                    File_archID.PostedFile.SaveAs(str_rutfile + Path.DirectorySeparatorChar + str_nomArch)
                    'Verificar si se realizo la la creación y carga del archivo
                    ListarArchivos(txt_expID.Text)
                    ' Set after the relisting, which hides the success panel when its folder check
                    ' fails.
                    dv_errorID.Visible = False
                    dv_successID.Visible = True
                    lbl_successID.Text = "Archivo adjuntado correctamente."

                Catch ex As Exception
                    ' Catches failures from creating the folder, saving the file or relisting.
                    dv_successID.Visible = False
                    dv_errorID.Visible = True
                    lbl_errorID.Text = "Error. : " + ex.ToString
                End Try
            Else
                dv_successID.Visible = False
                dv_errorID.Visible = True
                lbl_errorID.Text = "No se ha seleccionado un archivo."

            End If
            'Si no, no existe el directorio principal
        Else
            dv_successID.Visible = False
            dv_errorID.Visible = True
            lbl_errorID.Text = "No existe el directorio."
        End If
    End Sub
    ''' <summary>
    ''' Each lookup is independent, so a failure or missing row in one leaves the others filled.
    ''' </summary>
    Private Sub txt_expID_TextChanged(sender As Object, e As EventArgs) Handles txt_expID.TextChanged
        datosHoteles(Me.txt_expID.Text)
        datospax(Me.txt_expID.Text)
        datosfact(Me.txt_expID.Text)
        ListarArchivos(Me.txt_expID.Text)

    End Sub
    Private Sub btnadjID_ServerClick(sender As Object, e As EventArgs) Handles btnadjID.ServerClick
        CargarArchivo()
    End Sub
    Private Function RutaDentroDeBase(ruta As String) As Boolean
        Try
            Dim sep As Char = Path.DirectorySeparatorChar
            ' GetFullPath resolves "..", and the single trailing separator stops a sibling such as
            ' "C:\adjuntos_hotelesX\" from matching the base "C:\adjuntos_hoteles\".
            Dim strBase As String = Path.GetFullPath(If(String.IsNullOrEmpty(str_rutFileNew), ".", str_rutFileNew)).TrimEnd(sep) + sep
            Dim strRuta As String = Path.GetFullPath(If(String.IsNullOrEmpty(ruta), ".", ruta)).TrimEnd(sep) + sep
            ' The check is case-insensitive, as Windows paths are.
            Return strRuta.StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Paths that GetFullPath rejects, such as ones with invalid characters, count as
            ' outside the base.
            Return False
        End Try
    End Function
End Class
