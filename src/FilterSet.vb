''' <summary>
''' Keeps filter criteria: a date range defaulting to 2000 through 2099, plus three text fields
''' whose setters recompute Filtered. Filtered is True whenever any text field is non-empty, and the
''' dates never affect it.
''' </summary>
Public Class FilterSet
    Public DateFrom As Date
    Public DateTo As Date
    Public Filtered As Boolean
    Public ReferenceChanged As Boolean

    Private ReferenceValue As String = ""
    Private Reference2Value As String = ""
    Private CodeValueValue As String = ""

    Sub New()
        DateFrom = Date.Parse("Jan 1, 2000")
        DateTo = Date.Parse("Dec 31, 2099")
        Filtered = False
    End Sub

    Public Property Reference As String
        Get
            Return ReferenceValue
        End Get
        Set(ByVal value As String)
            ' The comparison runs before assignment, so only a different value sets
            ' ReferenceChanged. Nothing in this class clears it, so callers must reset it.
            If ReferenceValue <> value Then
                ReferenceChanged = True
            End If
            ReferenceValue = value
            CheckFiltered()
        End Set
    End Property

    Public Property Reference2 As String
        Get
            Return Reference2Value
        End Get

        Set(ByVal value As String)
            Reference2Value = value
            CheckFiltered()
        End Set
    End Property

    Public Property CodeValue As String
        Get
            Return CodeValueValue
        End Get
        Set(ByVal value As String)
            CodeValueValue = value
            CheckFiltered()
        End Set
    End Property


    Private Sub CheckFiltered()
        ' Any one non-empty field makes Filtered True. For example, Reference2 "A" with the other
        ' two empty gives True.
        If ReferenceValue.Length = 0 And Reference2Value.Length = 0 And CodeValueValue.Length = 0 Then
            Filtered = False
        Else
            Filtered = True
        End If
    End Sub


End Class
