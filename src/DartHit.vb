''' <summary>
''' Represents one dart landing as a base number plus a multiplier ring, and turns it into a score
''' and into text. A hit is built either from its two parts or by parsing a short code such as
''' "T20", "D16" or "5". Value applies the multiplier, and the arithmetic operators all work on that
''' Value. ToAbbreviatedString writes the same short-code style that the parsing constructor reads.
''' </summary>
Public Class DartHit
    ''' <summary>
    ''' SingleInside and SingleOutside score the same: Value counts the base once for both, and both
    ''' print alike.
    ''' </summary>
    Public Enum MultiplierValues
        'Single inside
        SingleInside
        'Single
        SingleOutside
        [Double]
        Triple
    End Enum

    Private _BaseValue As Integer
    Public Property BaseValue As Integer
        Get
            Return _BaseValue
        End Get
        Set(ByVal value As Integer)
            _BaseValue = value
        End Set
    End Property

    Private _Multiplier As MultiplierValues
    Public Property Multiplier As MultiplierValues
        Get
            Return _Multiplier
        End Get
        Set(ByVal value As MultiplierValues)
            _Multiplier = value
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal baseValue As Integer, ByVal multiplier As MultiplierValues)
        Me._BaseValue = baseValue
        Me._Multiplier = multiplier
    End Sub

    ''' <summary>
    ''' Parses by the first letter: "T20" gives base 20 with Triple, and "D25" gives base 25 with
    ''' Double. Anything else is read whole as a number with SingleOutside. Lower-case prefixes are
    ''' not matched, and text that is not a number after the prefix makes Convert.ToInt32 throw.
    ''' </summary>
    Public Sub New(ByVal scoreCode As String)
        Select Case True
            Case scoreCode.StartsWith("T")
                Me._BaseValue = Convert.ToInt32(scoreCode.Substring(1))
                Me._Multiplier = MultiplierValues.Triple
            Case scoreCode.StartsWith("D")
                Me._BaseValue = Convert.ToInt32(scoreCode.Substring(1))
                Me._Multiplier = MultiplierValues.Double
            Case Else
                Me._BaseValue = Convert.ToInt32(scoreCode)
                Me._Multiplier = MultiplierValues.SingleOutside
        End Select
    End Sub

    ''' <summary>
    ''' Example: base 20 with Triple gives 60, and base 25 with Double gives 50. Both single rings
    ''' fall to the Else branch and return the base unchanged.
    ''' </summary>
    Public ReadOnly Property Value As Integer
        Get
            Dim retVal As Integer
            Select Case Me._Multiplier
                Case MultiplierValues.Double
                    retVal = 2 * Me._BaseValue
                Case MultiplierValues.Triple
                    retVal = 3 * Me._BaseValue
                Case Else
                    retVal = Me._BaseValue
            End Select
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Every operator works on Value rather than BaseValue and returns a plain Integer, so T20 plus
    ''' D10 gives 80.
    ''' </summary>
    Public Shared Operator +(ByVal hit1 As DartHit, ByVal hit2 As DartHit) As Integer
        Return hit1.Value + hit2.Value
    End Operator

    Public Shared Operator +(ByVal hit1 As DartHit, ByVal val As Integer) As Integer
        Return hit1.Value + val
    End Operator

    Public Shared Operator *(ByVal hit1 As DartHit, ByVal val As Integer) As Integer
        Return hit1.Value * val
    End Operator

    Public Shared Operator -(ByVal hit1 As DartHit, ByVal hit2 As DartHit) As Integer
        Return hit1.Value - hit2.Value
    End Operator

    Public Shared Operator -(ByVal hit1 As DartHit, ByVal val As Integer) As Integer
        Return hit1.Value - val
    End Operator


    ''' <summary>
    ''' Triple, Double and single hits round-trip through the string constructor, though a
    ''' SingleInside hit comes back as SingleOutside.
    ''' </summary>
    Public Function ToAbbreviatedString() As String
        Select Case Me._Multiplier
            Case MultiplierValues.Double
                If Me._BaseValue = 25 Then
                    Return "D25"
                Else
                    Return "D" & Me._BaseValue.ToString
                End If
            Case MultiplierValues.SingleInside, MultiplierValues.SingleOutside
                If Me._BaseValue = 25 Then
                    Return "25"
                Else
                    Return Me._BaseValue.ToString
                End If
            Case MultiplierValues.Triple
                Return "T" & Me._BaseValue.ToString
            Case Else
                Return Me._BaseValue.ToString
        End Select
    End Function


    ''' <summary>
    ''' Base 25 is named Bull here, so Double 25 reads "Double Bull"; other bases print with their
    ''' ring name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Select Case Me._Multiplier
            Case MultiplierValues.Double
                If Me._BaseValue = 25 Then
                    Return "Double Bull"
                Else
                    Return "Double " & Me._BaseValue.ToString
                End If
            Case MultiplierValues.SingleInside, MultiplierValues.SingleOutside
                If Me._BaseValue = 25 Then
                    Return "Single Bull"
                Else
                    Return "Single " & Me._BaseValue.ToString
                End If
            Case MultiplierValues.Triple
                Return "Triple " & Me._BaseValue.ToString
            Case Else
                Return "Single " & Me._BaseValue.ToString
        End Select

    End Function
End Class
