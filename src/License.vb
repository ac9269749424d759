' Validates a license key that must decode to 17 characters, taking a serial number, a term in
' months and a start date from fixed positions. It matches that key against a shared table of
' license rows by the rows' decoded first 17 characters. Count, Free and Id look up this
' instance's row, Expired compares the term's end with a given date, and NextFree finds an unused,
' unexpired row. Setting both hash2 and hash3 fills in the login time, user and host.
Imports System.Globalization
Public Class License
    Private _key As String
    Private _startdate As Date
    Private _months As Integer
    Private _number As Integer
    Private _hash1 As String
    Private _hash2 As String
    Private _hash3 As String
    Private _time As Date = Nothing
    Private _user As String = ""
    Private _host As String = ""


    ''' <summary>
    ''' Shared by every instance and read through its licensekey, lhash1, lhash2, lhash3 and ID
    ''' columns; while it is Nothing, Count returns 0, Free returns False, NextFree returns an empty
    ''' string and Id throws.
    ''' </summary>
    Public Shared Licensetable As DataTable
    Public Shared licensed As Boolean

    ''' <summary>
    ''' Decoded layout by position: 0-5 serial number, 6-8 months, 9-12 year, 13-14 month, 15-16
    ''' day; e.g. "012" at positions 6-8 gives a twelve-month term. Any other length, or any part
    ''' that fails to parse, throws ArgumentException.
    ''' </summary>
    Public Sub New(ByVal Cipher As String)
        Me._key = decodeCipher(Cipher)
        If _key.Length <> 17 Then
            Throw New ArgumentException(My.Resources.LicenseNotValid)
        End If

        ' The date parts are rebuilt as MM/dd/yyyy and parsed with the invariant culture, so the
        ' user's locale has no effect and impossible values such as month 13 are rejected.
        If Not Date.TryParseExact(_key.Substring(13, 2) & "/" & _key.Substring(15, 2) & "/" & _key.Substring(9, 4), "MM/dd/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, _startdate) Then
            Throw New ArgumentException(My.Resources.LicenseInvalid)
        End If

        If Not Integer.TryParse(key.Substring(6, 3), _months) Then
            Throw New ArgumentException(My.Resources.LicenseInvalid)
        End If

        If Not Integer.TryParse(key.Substring(0, 6), _number) Then
            Throw New ArgumentException(My.Resources.LicenseInvalid)
        End If

        ' Current UTC ticks are divided by the serial number, then both decimal separators are
        ' stripped so the culture's choice does not matter; only the last eight characters are
        ' kept, so the value changes from one construction to the next.
        _hash1 = (Date.UtcNow.Ticks / CDbl(number)).ToString.Replace(".", "").Replace(",", "")
        _hash1 = _hash1.Substring(_hash1.Length - 8, 8)

    End Sub

    Public ReadOnly Property key() As String
        Get
            Return _key
        End Get
    End Property

    Public ReadOnly Property number() As Integer
        Get
            Return _number
        End Get
    End Property

    Public ReadOnly Property startdate() As Date
        Get
            Return _startdate
        End Get
    End Property

    Public ReadOnly Property months() As String
        Get
            Return _months
        End Get
    End Property

    Public ReadOnly Property LoginTime As Date
        Get
            Return _time
        End Get
    End Property

    Public ReadOnly Property User As String
        Get
            Return _user
        End Get
    End Property

    Public ReadOnly Property Host As String
        Get
            Return _host
        End Get
    End Property

    Public ReadOnly Property hash1() As String
        Get
            Return _hash1
        End Get
    End Property

    ''' <summary>
    ''' Setting either hash re-runs SetLogin, which parses nothing until both hash2 and hash3 are
    ''' non-empty, so the two may be set in either order.
    ''' </summary>
    Public Property hash2() As String
        Get
            Return _hash2
        End Get
        Set(value As String)
            _hash2 = value
            SetLogin()
        End Set
    End Property

    Public Property hash3() As String
        Get
            Return _hash3
        End Get
        Set(value As String)
            _hash3 = value
            SetLogin()
        End Set
    End Property

    Public Function Count() As Integer
        If Licensetable Is Nothing Then Return 0
        Dim cc As Integer = 0
        Dim lic As String
        For Each dr As DataRow In Licensetable.Rows
            lic = decodeCipher(dr("licensekey"))
            If lic.Length < 17 Then Continue For
            If _key = lic.Substring(0, 17) Then cc += 1

        Next
        Return cc
    End Function

    ''' <summary>
    ''' True only when exactly one row matches this key and all three of its hash columns are empty;
    ''' the first matching row with any hash set returns False at once.
    ''' </summary>
    Public Function Free() As Boolean
        If Licensetable Is Nothing Then Return False
        Free = False
        Dim cc As Integer = 0
        Dim lic As String
        For Each dr As DataRow In Licensetable.Rows
            lic = decodeCipher(dr("licensekey"))
            If lic.Length < 17 Then Continue For
            If _key = lic.Substring(0, 17) Then
                cc += 1
                If dr("lhash1") = "" And dr("lhash2") = "" And dr("lhash3") = "" Then
                    Free = True
                Else
                    Free = False
                    Exit Function
                End If
            End If
        Next
        If cc <> 1 Then Free = False
    End Function

    Public Function Expired(ByVal Checkdate As Date) As Boolean
        ' The end is inclusive: a Checkdate equal to startdate plus months is not expired.
        If _startdate.AddMonths(_months) >= Checkdate Then
            Expired = False
        Else
            Expired = True
        End If
    End Function

    Public Function Id() As Integer
        If Count() <> 1 Then Throw New ArgumentException("invalid license data")
        Id = 0
        Dim lic As String
        For Each dr As DataRow In Licensetable.Rows
            lic = decodeCipher(dr("licensekey"))
            If lic.Length < 17 Then Continue For
            If _key = lic.Substring(0, 17) Then
                Id = dr("ID")
                Exit For
            End If
        Next
    End Function

    Private Sub SetLogin()
        If _hash2 <> "" And _hash3 <> "" Then
            Dim s As String
            Dim str As String = decodeCipher(_hash2)
            ' Decoded hash2 has the form stamp:user, and the user is everything after the first
            ' colon; a 14-character stamp is read as HHmmss, then yyyy, MM and dd.
            If UBound(str.Split(":")) > 0 Then
                s = str.Split(":")(0)
                _user = str.Substring(s.Length + 1, str.Length - s.Length - 1)
                If s.Length = 14 Then
                    _time = New Date(Convert.ToInt32(s.Substring(6, 4)),
                                     Convert.ToInt32(s.Substring(10, 2)),
                                     Convert.ToInt32(s.Substring(12, 2)),
                                     Convert.ToInt32(s.Substring(0, 2)),
                                     Convert.ToInt32(s.Substring(2, 2)),
                                     Convert.ToInt32(s.Substring(4, 2)))
                End If
            End If
            str = decodeCipher(_hash3)
            If UBound(str.Split(":")) > 0 Then
                _host = str.Split(":")(0)
                _host = str.Substring(_host.Length + 1, str.Length - _host.Length - 1)
            End If
        End If
    End Sub

    Public Shared Function NextFree() As String
        If Licensetable Is Nothing Then Return ""
        Dim lic As String
        For Each dr As DataRow In Licensetable.Rows
            If dr("lhash1") = "" And dr("lhash2") = "" And dr("lhash3") = "" Then
                lic = dr("licensekey")
                Dim l As New License(lic)
                ' Building a License from the row's raw key throws if that key does not decode to
                ' a valid license.
                If Not l.Expired(Now) Then Return lic
            End If
        Next
        Return ""
    End Function

End Class
