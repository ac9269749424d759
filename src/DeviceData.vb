''' <summary>
''' Holds one device's record, including its sync paths, calibration and service data and a linked
''' database connection, as public fields. The row constructor reads each field from a column of the
''' same name, so the row must carry every one of those columns. The parameterless constructor
''' leaves all fields at their type defaults.
''' </summary>
Public Class DeviceData
    Public id As Integer
    Public name As String
    Public location As String
    Public devid As Integer
    Public devtyp As String
    Public devseries As String
    Public serial As String
    Public software As String
    Public scanpath As String
    Public syncpath As String
    Public syncfile As String
    Public lastsync As Date
    Public lastcal As Date
    Public lastservice As Date
    Public caldays As Integer
    Public servicetime As Integer
    Public manid As Integer
    Public manufactorer As String
    Public active As Integer
    Public dbid As Integer
    Public dbserial As String
    Public dbname As String
    Public dbserver As String
    Public dbport As String
    Public dbuser As String
    Public dbpass As String
    Public dbms As Integer
    Public dbconn As String
    Public dbactive As Integer

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Columns read without a null check (id, devid, devtyp, caldays, manid, active) must hold
    ''' values, because converting a DBNull to these field types throws.
    ''' </summary>
    Public Sub New(row As DataRow)
        id = row.Item("id")
        name = CheckDBNull(row.Item("name"))
        location = CheckDBNull(row.Item("location"))
        devid = row.Item("devid")
        devtyp = row.Item("devtyp")
        devseries = CheckDBNull(row.Item("devseries"))
        serial = CheckDBNull(row.Item("serial"))
        software = CheckDBNull(row.Item("software"))
        scanpath = CheckDBNull(row.Item("scanpath"))
        syncpath = CheckDBNull(row.Item("syncpath"))
        syncfile = CheckDBNull(row.Item("syncfile"))
        ' A null date is skipped rather than converted, so the field keeps Date's default
        ' (Date.MinValue); lastcal and lastservice follow the same rule.
        If Not Convert.IsDBNull(row.Item("lastsync")) Then
            lastsync = row.Item("lastsync")
        End If
        If Not Convert.IsDBNull(row.Item("lastcal")) Then
            lastcal = row.Item("lastcal")
        End If
        If Not Convert.IsDBNull(row.Item("lastservice")) Then
            lastservice = row.Item("lastservice")
        End If
        caldays = row.Item("caldays")
        ' A null servicetime leaves the field at 0.
        If Not Convert.IsDBNull(row.Item("servicetime")) Then
            servicetime = row.Item("servicetime")
        End If

        manid = row.Item("manid")
        manufactorer = CheckDBNull(row.Item("manufactorer"))
        active = row.Item("active")


        ' Every db* column goes through CheckDBNull or CheckDBNullInt; dbport is a String field
        ' filled by the Int helper, so its value is converted to text implicitly.
        dbid = CheckDBNullInt(row.Item("dbid"))
        dbserial = CheckDBNull(row.Item("dbserial"))
        dbname = CheckDBNull(row.Item("dbname"))
        dbserver = CheckDBNull(row.Item("dbserver"))
        dbport = CheckDBNullInt(row.Item("dbport"))
        dbuser = CheckDBNull(row.Item("dbuser"))
        dbpass = CheckDBNull(row.Item("dbpass"))
        dbms = CheckDBNullInt(row.Item("dbms"))
        dbconn = CheckDBNull(row.Item("dbconn"))
        dbactive = CheckDBNullInt(row.Item("dbactive"))

    End Sub
End Class
