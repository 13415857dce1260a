Imports System.Environment

Module modServerSQLite
    ''' <summary>
    ''' Connection string for the SQLite file PublicGPdata.db inside the user's roaming
    ''' application-data folder.
    ''' </summary>
    Public conn As String = "Data Source=" + GetFolderPath(SpecialFolder.ApplicationData) + "\Northwind Labs\PublicGP\PublicGPdata.db;Password=YOUR_DB_PASSWORD;character set=utf8;Version=3"
End Module
