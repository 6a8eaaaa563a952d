' Extends a list of DartHit with a summed score, a count of matching hits, and comma-joined or
' line-per-hit text built from each hit's own string methods.
Imports System.Text


Public Class DartHitCollection
    Inherits List(Of DartHit)

    Public ReadOnly Property TotalValue As Integer
        Get
            Dim total As Integer
            For Each hit In Me
                total += hit.Value
            Next
            Return total
        End Get
    End Property

    Public ReadOnly Property HitDescription As String
        Get
            Dim str As New StringBuilder
            For Each hit In Me
                str.AppendLine(hit.ToString)
            Next
            Return str.ToString
        End Get
    End Property

    ''' <summary>
    ''' Matches on BaseValue and Multiplier rather than on reference, so any equal hit counts. A
    ''' SingleInside and a SingleOutside hit of the same base are counted apart.
    ''' </summary>
    Public ReadOnly Property CountForHit(ByVal hit As DartHit) As Integer
        Get
            Dim retVal As Integer
            For Each curHit In Me
                If curHit.BaseValue = hit.BaseValue And curHit.Multiplier = hit.Multiplier Then
                    retVal += 1
                End If
            Next
            Return retVal
        End Get
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal ParamArray items() As DartHit)
        For Each itm In items
            Me.Add(itm)
        Next
    End Sub

    ''' <summary>
    ''' Appends a comma after each hit, then trims the trailing comma, so hits T20 and D10 give
    ''' "T20,D10"; an empty collection gives an empty string.
    ''' </summary>
    Public Function ToAbbreviatedString() As String
        Dim str As String = ""
        For Each hit In Me
            str &= hit.ToAbbreviatedString & ","
        Next
        If Not String.IsNullOrEmpty(str) Then
            str = str.TrimEnd(","c)
        End If
        Return str
    End Function

    Public Overrides Function ToString() As String
        Dim str As String = ""
        For Each hit In Me
            str &= hit.ToString & ","
        Next
        If Not String.IsNullOrEmpty(str) Then
            str = str.TrimEnd(","c)
        End If
        Return str
    End Function
End Class
