Imports RenleTro.RFID.EPCglobal.TDS

Namespace Global.DrabeVia.DorreLio.TagStructure

    ''' <summary>
    ''' The 128-bit EPC code written on a cabinet component's tag. Fields in bit order, most
    ''' significant bit first (bits: range):
    '''   Header         8   &amp;HD1, marks a DorreLio128 code
    '''   Filter         3   FilterValues
    '''   Type           4   1 Cabinet, 2, 3, 4, 15 not valid (0 is refused)
    '''   Height         8   whole inches 0-255
    '''   HeightInchx32  5   fraction of an inch in 32nds 0-31
    '''   Width          8   whole inches 0-255
    '''   WidthInchx32   5   fraction of an inch in 32nds 0-31
    '''   JobOrder      20   0-1048575
    '''   JobIDStr       5   letter: 0 none, 1-26 A-Z
    '''   JobIDInt       8   0-255
    '''   AssemblyID    12   0-4095
    '''   AssemblyStr    5   letter: 0 none, 1-26 A-Z
    '''   Component     16   0-65535
    '''   ColorCode     10   0-1023
    '''   Style         11   0-2047
    ''' </summary>
    Public Class DorreLio128
        Inherits EPCEncoding

        Public Enum FilterValues As Short
            FilterAll = 0
        End Enum

        Public Const Header As Byte = &HD1
        Public Const EncodingName As String = "DorreLio128"

        Private Shared ReadOnly Widths As Integer() = {8, 3, 4, 8, 5, 8, 5, 20, 5, 8, 12, 5, 16, 10, 11}

        Private ReadOnly m_Fields As Long()

        ''' <summary>
        ''' height and width are the full measures (30.25); heightInInchx32 and widthInInchx32 their
        ''' fractions in 32nds (8). A value that does not fit its field throws ArgumentOutOfRangeException.
        ''' </summary>
        Public Sub New(filter As FilterValues, type As Short, colorCode As Integer, style As Integer,
                       height As Decimal, heightInInchx32 As Integer, width As Decimal, widthInInchx32 As Integer,
                       jobOrder As Integer, jobIDStr As String, jobIDInt As Integer,
                       assemblyID As Integer, assemblyStr As String, component As Integer)
            If type = 0 Then Throw New ArgumentOutOfRangeException(NameOf(type))
            m_Fields = {Header, filter, type, CLng(Math.Floor(height)), heightInInchx32, CLng(Math.Floor(width)), widthInInchx32,
                        jobOrder, LetterCode(jobIDStr, NameOf(jobIDStr)), jobIDInt, assemblyID, LetterCode(assemblyStr, NameOf(assemblyStr)),
                        component, colorCode, style}
            For i = 0 To Widths.Length - 1
                If m_Fields(i) < 0 OrElse m_Fields(i) >= (1L << Widths(i)) Then Throw New ArgumentOutOfRangeException(FieldName(i), m_Fields(i), "does not fit in " & Widths(i) & " bits")
            Next
        End Sub

        Private Sub New(fields As Long())
            m_Fields = fields
        End Sub

        Private Shared Function FieldName(i As Integer) As String
            Return {"Header", "Filter", "Type", "Height", "HeightInInchx32", "Width", "WidthInInchx32", "JobOrder", "JobIDStr",
                    "JobIDInt", "AssemblyID", "AssemblyStr", "Component", "ColorCode", "Style"}(i)
        End Function

        Private Shared Function LetterCode(letter As String, name As String) As Long
            If String.IsNullOrEmpty(letter) Then Return 0
            Dim c = Char.ToUpperInvariant(letter(0))
            If letter.Length <> 1 OrElse c < "A"c OrElse c > "Z"c Then Throw New ArgumentOutOfRangeException(name, letter, "must be one letter or empty")
            Return AscW(c) - AscW("A"c) + 1
        End Function

        Private Shared Function Letter(code As Long) As String
            Return If(code = 0, "", ChrW(AscW("A"c) + CInt(code) - 1).ToString)
        End Function

        Public ReadOnly Property FilterValue As FilterValues
            Get
                Return CType(m_Fields(1), FilterValues)
            End Get
        End Property
        Public ReadOnly Property ComponentType As Short
            Get
                Return CShort(m_Fields(2))
            End Get
        End Property
        Public ReadOnly Property Height As Decimal
            Get
                Return m_Fields(3) + m_Fields(4) / 32D
            End Get
        End Property
        Public ReadOnly Property HeightInInchx32 As Integer
            Get
                Return CInt(m_Fields(4))
            End Get
        End Property
        Public ReadOnly Property Width As Decimal
            Get
                Return m_Fields(5) + m_Fields(6) / 32D
            End Get
        End Property
        Public ReadOnly Property WidthInInchx32 As Integer
            Get
                Return CInt(m_Fields(6))
            End Get
        End Property
        Public ReadOnly Property JobOrder As Integer
            Get
                Return CInt(m_Fields(7))
            End Get
        End Property
        Public ReadOnly Property JobIDStr As String
            Get
                Return Letter(m_Fields(8))
            End Get
        End Property
        Public ReadOnly Property JobIDInt As Integer
            Get
                Return CInt(m_Fields(9))
            End Get
        End Property
        Public ReadOnly Property AssemblyID As Integer
            Get
                Return CInt(m_Fields(10))
            End Get
        End Property
        Public ReadOnly Property AssemblyStr As String
            Get
                Return Letter(m_Fields(11))
            End Get
        End Property
        Public ReadOnly Property Component As Integer
            Get
                Return CInt(m_Fields(12))
            End Get
        End Property
        Public ReadOnly Property ColorCode As Integer
            Get
                Return CInt(m_Fields(13))
            End Get
        End Property
        Public ReadOnly Property Style As Integer
            Get
                Return CInt(m_Fields(14))
            End Get
        End Property

        Public Overrides ReadOnly Property TagType As String
            Get
                Return EncodingName
            End Get
        End Property

        ''' <summary>The 128-bit code as 32 upper-case hex digits.</summary>
        Public Overrides Function GetFullData() As String
            Dim bytes(15) As Byte
            Dim pos = 0
            For i = 0 To Widths.Length - 1
                For b = Widths(i) - 1 To 0 Step -1
                    If ((m_Fields(i) >> b) And 1L) = 1L Then bytes(pos \ 8) = bytes(pos \ 8) Or CByte(&H80 >> (pos Mod 8))
                    pos += 1
                Next
            Next
            Return BytesToHex(bytes)
        End Function

        ''' <summary>0 exactly when every field is equal.</summary>
        Public Function CompareTo(other As DorreLio128) As Integer
            If other Is Nothing Then Return 1
            Return Math.Sign(String.CompareOrdinal(GetFullData(), other.GetFullData()))
        End Function

        ''' <summary>The decoder registered for the header: refuses a code of another length or a field out of range.</summary>
        Friend Shared Function FromBytes(bytes As Byte()) As EPCEncoding
            If bytes.Length <> 16 Then Throw New ArgumentException("A DorreLio128 code has 16 bytes")
            Dim fields(Widths.Length - 1) As Long
            Dim pos = 0
            For i = 0 To Widths.Length - 1
                For b = 1 To Widths(i)
                    fields(i) = (fields(i) << 1) Or ((bytes(pos \ 8) >> (7 - pos Mod 8)) And 1)
                    pos += 1
                Next
            Next
            If fields(0) <> Header OrElse fields(2) = 0 OrElse fields(8) > 26 OrElse fields(11) > 26 OrElse
               Not [Enum].IsDefined(GetType(FilterValues), CShort(fields(1))) Then Throw New ArgumentException("Not a valid DorreLio128 code")
            Return New DorreLio128(fields)
        End Function

        ''' <summary>Decodes a tag's hex EPC through the registry; Nothing when it is not a registered DorreLio128 code.</summary>
        Public Shared Function TryConvertTagHexToDorreLio128(hex As String) As DorreLio128
            Return TryCast(Decode(hex), DorreLio128)
        End Function

    End Class

    Public Class DorreLio128Factory
        ''' <summary>Registers DorreLio128 with the tag encodings, under its header.</summary>
        Public Shared Sub Register()
            EPCEncoding.RegisterEncoding(DorreLio128.Header, AddressOf DorreLio128.FromBytes)
        End Sub
    End Class

End Namespace
