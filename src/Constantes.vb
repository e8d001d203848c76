Public Module Constantes
    ''' <summary>
    ''' Every adapter built from this string opens and closes its own connection inside Fill.
    ''' The connection string "Conexion" of Web.config, where there is one, is used instead.
    ''' </summary>
    Public ReadOnly _str_Conexion As String = If(System.Configuration.ConfigurationManager.ConnectionStrings("Conexion")?.ConnectionString,
        "Data Source=dbserver.example;Initial Catalog=TurboSabre;User ID=<db_user>;Password=<db_password>")
End Module
