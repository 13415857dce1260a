''' <summary>
''' Shared server settings. conn is the MySQL connection string LoginForm1 uses for both the
''' GPSusers lookup and the GPSsigning insert; the module also holds a key string and a web address.
''' </summary>
Module modServerMySQL
    Public Enum eServerOwner
        LansaVikCo
        MeldeLor
    End Enum
    Public owner As String = "Northwind Labs"
    Public conn As String = "server=db.example;User Id=gps;password=YOUR_DB_PASSWORD;Persist Security Info=True;database=gps_data;character set=utf8"
    Public key As String = "YOUR_GOOGLE_MAPS_API_KEY"
    Public weburl As String = "http://gps.example"
End Module
