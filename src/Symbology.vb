''' <summary>One barcode type of the Symbologies catalogue.</summary>
Friend Class Symbology
    Public ReadOnly Symbology As KnownSymbologies
    Public ReadOnly Typ As SymbologyTyp
    Public ReadOnly Name As String

    Public Sub New(symbology As KnownSymbologies, typ As SymbologyTyp, name As String)
        Me.Symbology = symbology
        Me.Typ = typ
        Me.Name = name
    End Sub

    ''' <summary>True when every character of value can be encoded in this symbology.</summary>
    Public Function ValidChars(value As String) As Boolean
        ' An empty value passes every case, because All is true on an empty sequence.
        Select Case Symbology
            Case KnownSymbologies.ITF, KnownSymbologies.ITF14, KnownSymbologies.EAN13, KnownSymbologies.EAN8, KnownSymbologies.UPCA
                ' Digits only: "12A4" returns False at the "A".
                Return value.All(Function(c) c >= "0"c AndAlso c <= "9"c)
            Case KnownSymbologies.Code39
                ' The set holds 43 characters: ten digits, 26 capitals and seven symbols. Lower
                ' case fails, so "abc" returns False.
                Return value.All(Function(c) "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%".IndexOf(c) >= 0)
            Case Else
                ' Any other symbology accepts every character below code 128, that is plain ASCII.
                Return value.All(Function(c) AscW(c) < 128)
        End Select
    End Function
End Class

Public Class XpsSubItem
    Public group, category, subcategory, item, subitem As Integer
    Public itemname, sub1, sub2, sub3, data, text As String
End Class
