Public Module Constantes
    ''' <summary>
    ''' Every adapter built from this string opens and closes its own connection inside Fill.
    ''' </summary>
    Public Const _str_Conexion As String = "Data Source=dbserver.example;Initial Catalog=TurboSabre;User ID=<db_user>;Password=<db_password>"
End Module
