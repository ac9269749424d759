' Provides a fixed catalogue of barcode symbologies for code in the same assembly: one shared
' Symbology object per KnownSymbologies member, each built with its 1D or 2D category and display
' name. The shared properties hand out these objects, while three lookups translate between forms.
' Name turns an enum value into its display name, fromName turns text, including several
' alternative spellings, back into an enum value, and Typ gives the 1D or 2D category. Any value
' or text that matches no case resolves to the unknown entry rather than raising an error.
Option Explicit On

''' <summary>
''' NotInheritable together with all-shared members means the class serves only as a lookup table,
''' and nothing needs an instance of it.
''' </summary>
Friend NotInheritable Class Symbologies

    ''' <summary>
    ''' Shared initializers run once, before the first use of any shared member, so every property
    ''' below returns the same object on each call. The display name passed here is what Name
    ''' returns and what several fromName cases compare against, so editing it changes both.
    ''' </summary>
    Private Shared _codabar As New Symbology(KnownSymbologies.Codabar, SymbologyTyp.Bar1D, "Codabar")
    Private Shared _code39 As New Symbology(KnownSymbologies.Code39, SymbologyTyp.Bar1D, "Code 39")
    Private Shared _code128 As New Symbology(KnownSymbologies.Code128, SymbologyTyp.Bar1D, "Code 128")
    Private Shared _datamatrix As New Symbology(KnownSymbologies.DataMatrix, SymbologyTyp.Bar2D, "Data Matrix")
    Private Shared _ean13 As New Symbology(KnownSymbologies.EAN13, SymbologyTyp.Bar1D, "EAN 13")
    Private Shared _ean8 As New Symbology(KnownSymbologies.EAN8, SymbologyTyp.Bar1D, "EAN 8")
    Private Shared _gs1datamatrix As New Symbology(KnownSymbologies.GS1DataMatrix, SymbologyTyp.Bar2D, "GS1 Data Matrix")
    Private Shared _gs1128 As New Symbology(KnownSymbologies.GS1128, SymbologyTyp.Bar1D, "GS1-128")
    Private Shared _itf As New Symbology(KnownSymbologies.ITF, SymbologyTyp.Bar1D, "ITF")
    Private Shared _itf14 As New Symbology(KnownSymbologies.ITF14, SymbologyTyp.Bar1D, "ITF 14")
    Private Shared _qrcode As New Symbology(KnownSymbologies.QRCode, SymbologyTyp.Bar2D, "QR Code")
    Private Shared _upca As New Symbology(KnownSymbologies.UPCA, SymbologyTyp.Bar1D, "UPC-A")
    Private Shared _pharmacode As New Symbology(KnownSymbologies.Pharmacode, SymbologyTyp.Bar1D, "Pharmacode")
    Private Shared _maxicode As New Symbology(KnownSymbologies.MaxiCode, SymbologyTyp.Bar2D, "MaxiCode")
    Private Shared _azteccode As New Symbology(KnownSymbologies.AztecCode, SymbologyTyp.Bar2D, "Aztec-Code")
    Private Shared _dotcode As New Symbology(KnownSymbologies.DotCode, SymbologyTyp.Bar2D, "DotCode")
    Private Shared _gs1qrcode As New Symbology(KnownSymbologies.GS1QRCode, SymbologyTyp.Bar2D, "GS1 QR Code")
    Private Shared _gs1databar As New Symbology(KnownSymbologies.GS1DataBar, SymbologyTyp.Bar1D, "GS1 DataBar")
    ''' <summary>
    ''' Name and fromName fall back to this entry, and Typ to its SymbologyTyp.unknown category, for
    ''' input they do not recognise.
    ''' </summary>
    Private Shared _unknown As New Symbology(KnownSymbologies.unknown, SymbologyTyp.unknown, "unknown")

    ''' <summary>
    ''' These read-only properties are the only outside access to the private fields, which keeps
    ''' callers from replacing an entry.
    ''' </summary>
    Shared ReadOnly Property Codabar As Symbology
        Get
            Return _codabar
        End Get
    End Property

    Shared ReadOnly Property Code128 As Symbology
        Get
            Return _code128
        End Get
    End Property

    Shared ReadOnly Property Code39 As Symbology
        Get
            Return _code39
        End Get
    End Property

    Shared ReadOnly Property DataMatrix As Symbology
        Get
            Return _datamatrix
        End Get
    End Property

    Shared ReadOnly Property EAN13 As Symbology
        Get
            Return _ean13
        End Get
    End Property

    Shared ReadOnly Property EAN8 As Symbology
        Get
            Return _ean8
        End Get
    End Property

    Shared ReadOnly Property GS1DataMatrix As Symbology
        Get
            Return _gs1datamatrix
        End Get
    End Property

    Shared ReadOnly Property GS1128 As Symbology
        Get
            Return _gs1128
        End Get
    End Property

    Shared ReadOnly Property ITF As Symbology
        Get
            Return _itf
        End Get
    End Property

    Shared ReadOnly Property ITF14 As Symbology
        Get
            Return _itf14
        End Get
    End Property

    Shared ReadOnly Property QRCode As Symbology
        Get
            Return _qrcode
        End Get
    End Property

    Shared ReadOnly Property UPCA As Symbology
        Get
            Return _upca
        End Get
    End Property

    Shared ReadOnly Property Pharmacode As Symbology
        Get
            Return _pharmacode
        End Get
    End Property

    Shared ReadOnly Property MaxiCode As Symbology
        Get
            Return _maxicode
        End Get
    End Property

    Shared ReadOnly Property AztecCode As Symbology
        Get
            Return _azteccode
        End Get
    End Property

    Shared ReadOnly Property DotCode As Symbology
        Get
            Return _dotcode
        End Get
    End Property

    Shared ReadOnly Property GS1QRCode As Symbology
        Get
            Return _gs1qrcode
        End Get
    End Property

    Shared ReadOnly Property GS1DataBar As Symbology
        Get
            Return _gs1databar
        End Get
    End Property

    Shared ReadOnly Property unknown As Symbology
        Get
            Return _unknown
        End Get
    End Property

    ''' <summary>
    ''' Maps an enum value to its display name by reading the Name of the matching shared instance,
    ''' so the result matches what the constructors above were given. For example,
    ''' Name(KnownSymbologies.ITF14) returns "ITF 14".
    ''' </summary>
    Public Shared Function Name(s As KnownSymbologies) As String
        Select Case s
            Case KnownSymbologies.unknown
                Return _unknown.Name
            Case KnownSymbologies.Codabar
                Return _codabar.Name
            Case KnownSymbologies.Code128
                Return _code128.Name
            Case KnownSymbologies.Code39
                Return _code39.Name
            Case KnownSymbologies.DataMatrix
                Return _datamatrix.Name
            Case KnownSymbologies.EAN13
                Return _ean13.Name
            Case KnownSymbologies.EAN8
                Return _ean8.Name
            Case KnownSymbologies.GS1DataMatrix
                Return _gs1datamatrix.Name
            Case KnownSymbologies.GS1128
                Return _gs1128.Name
            Case KnownSymbologies.ITF
                Return _itf.Name
            Case KnownSymbologies.ITF14
                Return _itf14.Name
            Case KnownSymbologies.QRCode
                Return _qrcode.Name
            Case KnownSymbologies.UPCA
                Return _upca.Name
            Case KnownSymbologies.Pharmacode
                Return _pharmacode.Name
            Case KnownSymbologies.MaxiCode
                Return _maxicode.Name
            Case KnownSymbologies.AztecCode
                Return _azteccode.Name
            Case KnownSymbologies.DotCode
                Return _dotcode.Name
            Case KnownSymbologies.GS1QRCode
                Return _gs1qrcode.Name
            Case KnownSymbologies.GS1DataBar
                Return _gs1databar.Name
            ' Only a value outside the listed members, such as an integer cast to the enum,
            ' reaches this case, and it gives the same "unknown" text as the explicit case.
            Case Else
                Return _unknown.Name
        End Select
    End Function

    ''' <summary>
    ''' Maps text back to an enum value by exact comparison against each case in order, and the
    ''' first match wins. Display names and accepted aliases both resolve, so a round trip
    ''' normalises them: fromName("Interleaved 2 of 5") returns ITF, and Name of that returns "ITF".
    ''' Nothing, or text that matches no case, such as a name with a trailing space, returns
    ''' unknown.
    ''' </summary>
    Public Shared Function fromName(Name As String) As KnownSymbologies
        ' String cases follow the project's Option Compare setting. Under the default Binary
        ' comparison the match is case-sensitive, so "qr code" yields unknown.
        Select Case Name
            Case _unknown.Name
                Return KnownSymbologies.unknown
            ' Cases written as literals do not follow later edits to the display names above. If
            ' the name given to _codabar changed, Name(Codabar) would return text that this case
            ' no longer recognises.
            Case "Codabar"
                Return KnownSymbologies.Codabar
            Case "Code 128"
                Return KnownSymbologies.Code128
            Case "Code 39"
                Return KnownSymbologies.Code39
            Case "Data Matrix"
                Return KnownSymbologies.DataMatrix
            ' Aliases like this one are accepted on input only. Name never produces them and
            ' returns "Data Matrix" for DataMatrix.
            Case "Data Matrix ECC200"
                Return KnownSymbologies.DataMatrix
            Case "Datamatrix"
                Return KnownSymbologies.DataMatrix
            ' A case with two expressions matches either one, so both "EAN-13" and "EAN 13" give
            ' EAN13.
            Case "EAN-13", _ean13.Name
                Return KnownSymbologies.EAN13
            Case "EAN-8", _ean8.Name
                Return KnownSymbologies.EAN8
            Case _gs1datamatrix.Name
                Return KnownSymbologies.GS1DataMatrix
            Case "GS1 DataMatrix ECC200"
                Return KnownSymbologies.GS1DataMatrix
            Case "GS1-128"
                Return KnownSymbologies.GS1128
            Case "ITF"
                Return KnownSymbologies.ITF
            Case "Interleaved 2 of 5"
                Return KnownSymbologies.ITF
            Case "ITF-14", _itf14.Name
                Return KnownSymbologies.ITF14
            Case _qrcode.Name
                Return KnownSymbologies.QRCode
            Case "UPC-A"
                Return KnownSymbologies.UPCA
            Case "Pharmacode"
                Return KnownSymbologies.Pharmacode
            Case _maxicode.Name
                Return KnownSymbologies.MaxiCode
            Case _azteccode.Name
                Return KnownSymbologies.AztecCode
            Case _dotcode.Name
                Return KnownSymbologies.DotCode
            Case _gs1qrcode.Name
                Return KnownSymbologies.GS1QRCode
            Case _gs1databar.Name
                Return KnownSymbologies.GS1DataBar
            Case Else
                Return KnownSymbologies.unknown
        End Select
    End Function

    ''' <summary>
    ''' Gives the 1D or 2D category from its own Select rather than reading the shared instances, so
    ''' a category changed in a constructor above must be changed here as well to keep both in
    ''' agreement. For example, Typ(KnownSymbologies.GS1DataBar) returns Bar1D and
    ''' Typ(KnownSymbologies.DotCode) returns Bar2D.
    ''' </summary>
    Public Shared Function Typ(s As KnownSymbologies) As SymbologyTyp
        Select Case s
            Case KnownSymbologies.unknown
                Return SymbologyTyp.unknown
            Case KnownSymbologies.Codabar
                Return SymbologyTyp.Bar1D
            Case KnownSymbologies.Code39
                Return SymbologyTyp.Bar1D
            Case KnownSymbologies.Code128
                Return SymbologyTyp.Bar1D
            Case KnownSymbologies.DataMatrix
                Return SymbologyTyp.Bar2D
            Case KnownSymbologies.EAN13
                Return SymbologyTyp.Bar1D
            Case KnownSymbologies.EAN8
                Return SymbologyTyp.Bar1D
            Case KnownSymbologies.GS1DataMatrix
                Return SymbologyTyp.Bar2D
            Case KnownSymbologies.GS1128
                Return SymbologyTyp.Bar1D
            Case KnownSymbologies.ITF
                Return SymbologyTyp.Bar1D
            Case KnownSymbologies.ITF14
                Return SymbologyTyp.Bar1D
            Case KnownSymbologies.QRCode
                Return SymbologyTyp.Bar2D
            Case KnownSymbologies.UPCA
                Return SymbologyTyp.Bar1D
            Case KnownSymbologies.Pharmacode
                Return SymbologyTyp.Bar1D
            Case KnownSymbologies.MaxiCode
                Return SymbologyTyp.Bar2D
            Case KnownSymbologies.AztecCode
                Return SymbologyTyp.Bar2D
            Case KnownSymbologies.DotCode
                Return SymbologyTyp.Bar2D
            Case KnownSymbologies.GS1QRCode
                Return SymbologyTyp.Bar2D
            Case KnownSymbologies.GS1DataBar
                Return SymbologyTyp.Bar1D
            ' Values outside the listed members get SymbologyTyp.unknown, the same category as the
            ' unknown entry.
            Case Else
                Return SymbologyTyp.unknown
        End Select
    End Function

End Class
