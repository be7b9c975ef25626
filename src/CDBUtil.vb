Imports System.Data.Odbc
Imports System.Web.Configuration

Namespace POSMySQL.POSControl

    Public Class CDBUtil

        ''' <summary>
        ''' Opens a connection to the MariaDB database named by the POSMySQL connection string in
        ''' Web.config; the caller closes it.
        ''' </summary>
        Public Function EstablishConnection() As OdbcConnection
            Dim cnn As New OdbcConnection(WebConfigurationManager.ConnectionStrings("POSMySQL").ConnectionString)
            cnn.Open()
            Return cnn
        End Function

    End Class

End Namespace
