''' <summary>
''' Builds a fixed lookup table that maps an integer total to one preset sequence of dart hits. The
''' constructor fills the table by calling BuildOuts, which creates each DartHitCollection from
''' notation strings and passes it to the one-argument Add, which keys it by the collection's
''' TotalValue. Callers then look up a total to get the stored sequence, and totals with no entry
''' are simply absent from the dictionary. Because keys come from TotalValue, every preset must
''' produce a distinct total or construction fails.
''' </summary>
Public Class StandardOuts
    Inherits Dictionary(Of Integer, DartHitCollection)

    ''' <summary>
    ''' Reading a total with no entry through the indexer throws KeyNotFoundException, so callers
    ''' that may ask for unlisted totals need TryGetValue or ContainsKey.
    ''' </summary>
    Public Sub New()
        ' The parameterless base constructor uses the default Integer comparer, so keys match by
        ' plain numeric equality.
        MyBase.New()

        ' Filling happens inside the constructor, so a new instance is complete before any caller
        ' can read it, and each instance builds and holds its own collections rather than sharing
        ' one table. Any exception thrown while building, such as a duplicate total, escapes from
        ' New and no instance is returned.
        BuildOuts()
    End Sub

    ''' <summary>
    ''' Takes the key from the collection itself, so a sequence cannot be stored under a total that
    ''' disagrees with its hits. Overloads adds this signature beside the inherited two-argument
    ''' Add, which stays callable and skips that derivation.
    ''' </summary>
    Public Overloads Sub Add(ByVal hits As DartHitCollection)
        ' TotalValue is read once, at insertion, and the key does not follow later changes to the
        ' collection. A Nothing argument fails here with NullReferenceException before anything is
        ' stored. A total already present makes Dictionary.Add throw ArgumentException and leaves
        ' the earlier entry in place.
        MyBase.Add(hits.TotalValue, hits)
    End Sub

    ''' <summary>
    ''' Every call below goes through the one-argument Add, so the keys are whatever TotalValue
    ''' reports for each sequence. The order of the calls has no effect on lookup, and Dictionary
    ''' enumeration order should not be relied on to mirror it. Each sequence's last hit is a
    ''' D-prefixed string, and sequences hold three, two or one hit.
    ''' </summary>
    Private Sub BuildOuts()
        ' Three-hit sequences fill this first stretch. Before adding another, check that no other
        ' line already produces its total, otherwise the constructor throws.
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T20"), New DartHit("D25")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T19"), New DartHit("D25")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T18"), New DartHit("D25")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T17"), New DartHit("D25")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T20"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T20"), New DartHit("D19")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T19"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T20"), New DartHit("D18")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T15"), New DartHit("D25")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T18"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T19"), New DartHit("D18")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T20"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T17"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T18"), New DartHit("D18")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T19"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T16"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T17"), New DartHit("D18")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T18"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T15"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T20"), New DartHit("D12")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T17"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T14"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T15"), New DartHit("D18")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T16"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T13"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T14"), New DartHit("D18")))
        ' The first hit is not always T20, as here, so the entries do not follow one simple
        ' pattern and each line has to be checked and edited on its own.
        Add(New DartHitCollection(New DartHit("T17"), New DartHit("T18"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T20"), New DartHit("D8")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T15"), New DartHit("D15")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T14"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T19"), New DartHit("D8")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T20"), New DartHit("D6")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T13"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T18"), New DartHit("D8")))
        Add(New DartHitCollection(New DartHit("T19"), New DartHit("T20"), New DartHit("D6")))
        Add(New DartHitCollection(New DartHit("T18"), New DartHit("T14"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T19"), New DartHit("T18"), New DartHit("D8")))
        Add(New DartHitCollection(New DartHit("T19"), New DartHit("T19"), New DartHit("D6")))
        ' Notation without a prefix, such as "25" here or "20" below, is passed to DartHit
        ' unchanged, so how it is valued rests entirely on DartHit's parsing.
        Add(New DartHitCollection(New DartHit("25"), New DartHit("T20"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T14"), New DartHit("D11")))
        Add(New DartHitCollection(New DartHit("T19"), New DartHit("T16"), New DartHit("D9")))
        Add(New DartHitCollection(New DartHit("T18"), New DartHit("T20"), New DartHit("D4")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("T15"), New DartHit("D8")))
        ' This run keeps T20 first and the same last hit, and varies only the unprefixed middle
        ' string, so the totals stay distinct only while DartHit values each of those strings
        ' differently.
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("20"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T19"), New DartHit("T10"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("18"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("17"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("16"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("15"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("14"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("13"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("20"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("19"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("18"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("17"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("16"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("15"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("14"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("13"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T18"), New DartHit("18"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("11"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("10"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T17"), New DartHit("18"), New DartHit("D16")))
        ' Two-hit sequences start here but are interleaved with a few three-hit ones, such as the
        ' next line, so the list is not grouped strictly by hit count.
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("D20")))
        ' This three-hit line sits among two-hit ones, and nothing depends on its position,
        ' because the key comes only from its TotalValue.
        Add(New DartHitCollection(New DartHit("T19"), New DartHit("T10"), New DartHit("D6")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("D19")))
        Add(New DartHitCollection(New DartHit("T19"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("D18")))
        Add(New DartHitCollection(New DartHit("T15"), New DartHit("18"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T18"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T19"), New DartHit("D18")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T17"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T18"), New DartHit("D18")))
        Add(New DartHitCollection(New DartHit("T19"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T16"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T17"), New DartHit("D18")))
        Add(New DartHitCollection(New DartHit("T18"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T15"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("D12")))
        Add(New DartHitCollection(New DartHit("T17"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T14"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T15"), New DartHit("D18")))
        Add(New DartHitCollection(New DartHit("T16"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T13"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("T14"), New DartHit("D18")))
        Add(New DartHitCollection(New DartHit("T15"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("D8")))
        Add(New DartHitCollection(New DartHit("T15"), New DartHit("D15")))
        Add(New DartHitCollection(New DartHit("T14"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T19"), New DartHit("D8")))
        Add(New DartHitCollection(New DartHit("T20"), New DartHit("D6")))
        Add(New DartHitCollection(New DartHit("T13"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T18"), New DartHit("D8")))
        Add(New DartHitCollection(New DartHit("T19"), New DartHit("D6")))
        Add(New DartHitCollection(New DartHit("T16"), New DartHit("D10")))
        Add(New DartHitCollection(New DartHit("T17"), New DartHit("D8")))
        Add(New DartHitCollection(New DartHit("T10"), New DartHit("D18")))
        Add(New DartHitCollection(New DartHit("T15"), New DartHit("D10")))
        Add(New DartHitCollection(New DartHit("T16"), New DartHit("D8")))
        Add(New DartHitCollection(New DartHit("T13"), New DartHit("D12")))
        Add(New DartHitCollection(New DartHit("T10"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("T15"), New DartHit("D8")))
        ' These two-hit sequences pair an unprefixed number with D20, and the next block pairs one
        ' with D16. Within each block only the first string changes, so the totals stay distinct
        ' as long as DartHit values those numbers differently.
        Add(New DartHitCollection(New DartHit("20"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("19"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("18"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("17"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("16"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("15"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("14"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("13"), New DartHit("D20")))
        Add(New DartHitCollection(New DartHit("20"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("19"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("18"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("17"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("16"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("15"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("14"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("13"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("12"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("11"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("10"), New DartHit("D16")))
        Add(New DartHitCollection(New DartHit("9"), New DartHit("D16")))
        ' The single-hit entry closes the table. DartHitCollection is built with one, two or three
        ' hits in this method, so its constructor accepts each of those counts.
        Add(New DartHitCollection(New DartHit("D20")))
    End Sub

End Class
