''' <summary>
''' Tests check how each talent class's progress turns a talent string into entries. Each position
''' of a 61-character string is one talent, and its digit picks the rank. Every chosen rank adds
''' "&lt;spell&gt;id&lt;/spell&gt;&lt;spec&gt;spec&lt;/spec&gt;" to the caller's list, in position
''' order, and the same list is returned. The helpers Code, Make and Entry build the inputs and
''' expected entries so that each test can run against either class.
''' </summary>
Public Class ProgressTests
    ' A 61-character string of "0", with the digit given after each position set there.
    Private Shared Function Code(ParamArray picks() As Object) As String
        Dim chars() As Char = New String("0"c, 61).ToCharArray()
        ' The picks come as position/value pairs, so Code(0, "2", 21, "1") puts "2" at index 0 and
        ' "1" at index 21. With no picks the string is all zeros, which chooses nothing.
        For i As Integer = 0 To picks.Length - 1 Step 2
            chars(picks(i)) = picks(i + 1)
        Next
        Return New String(chars)
    End Function

    ''' <summary>
    ''' It returns Object, so progress is called late-bound and a theory can run the same body for
    ''' either class.
    ''' </summary>
    Private Shared Function Make(kind As String) As Object
        If kind = "mage" Then Return New magetalentclass
        Return New warriortalentclass
    End Function

    Private Shared Function Entry(id As String) As String
        Return "<spell>" & id & "</spell><spec>s</spec>"
    End Function

    <Fact>
    Public Sub MageProgressAddsChosenRanksInPositionOrder()
        Dim list As New List(Of String)
        ' Four picks give four entries in position order: rank 2 at 0, rank 1 at 21, rank 2 at 42
        ' and rank 1 at 60.
        Dim result = New magetalentclass().progress(Code(0, "2", 21, "1", 42, "2", 60, "1"), "frost", list)
        Assert.Same(list, result)
        Assert.Equal({"<spell>12574</spell><spec>frost</spec>", "<spell>29074</spell><spec>frost</spec>",
                      "<spell>83050</spell><spec>frost</spec>", "<spell>44572</spell><spec>frost</spec>"}, list)
    End Sub

    <Fact>
    Public Sub WarriorProgressAddsChosenRanksAndEmptyRankFields()
        Dim list As New List(Of String)
        ' The rank 3 at position 1 reads a field that holds no id, so an entry is still added,
        ' with an empty spell.
        Dim result = New warriortalentclass().progress(Code(0, "3", 1, "3", 20, "1", 41, "2"), "arms", list)
        Assert.Same(list, result)
        Assert.Equal({"<spell>84572</spell><spec>arms</spec>", "<spell></spell><spec>arms</spec>",
                      "<spell>16487</spell><spec>arms</spec>", "<spell>50686</spell><spec>arms</spec>"}, list)
    End Sub

    <Fact>
    Public Sub DigitPicksOnlyItsOwnRank()
        Dim ranks() As String = {"11213", "12574", "12575"}
        For digit As Integer = 1 To 3
            ' Digits 1 to 3 pick ranks 1 to 3 at position 0. "0", higher digits, letters and
            ' spaces add nothing.
            Assert.Equal({Entry(ranks(digit - 1))}, New magetalentclass().progress(Code(0, digit.ToString()), "s", New List(Of String)))
        Next
        For Each other As String In {"0", "4", "9", "a", " "}
            Assert.Empty(New magetalentclass().progress(Code(0, other), "s", New List(Of String)))
        Next
        ' Single-rank and two-rank mage talents: a higher digit adds nothing.
        Assert.Empty(New magetalentclass().progress(Code(8, "2", 23, "3"), "s", New List(Of String)))
        ' Warrior position 8: "2" reads rank 2's field, not rank 3's.
        Dim warrior As New warriortalentclass With {.warriorBl1Tal9Ran2 = "2", .warriorBl1Tal9Ran3 = "3"}
        ' The rank fields are set directly to show which field each digit reads.
        Assert.Equal({Entry("2"), Entry("3")}, {warrior.progress(Code(8, "2"), "s", New List(Of String))(0),
                                                 warrior.progress(Code(8, "3"), "s", New List(Of String))(0)})
    End Sub

    <Theory>
    <InlineData("mage", 20, "12042")>
    <InlineData("mage", 21, "29074")>
    <InlineData("mage", 41, "44457")>
    <InlineData("mage", 42, "83049")>
    <InlineData("warrior", 19, "46924")>
    <InlineData("warrior", 20, "16487")>
    <InlineData("warrior", 40, "81099")>
    <InlineData("warrior", 41, "80685")>
    Public Sub TreeBoundaryPositionsReadTheirOwnTalent(kind As String, position As Integer, id As String)
        ' Positions on each side of a tree boundary, such as mage 20 and 21, must give different
        ' ids.
        Dim result As List(Of String) = Make(kind).progress(Code(position, "1"), "s", New List(Of String))
        Assert.Equal({Entry(id)}, result)
    End Sub

    <Theory>
    <InlineData("mage")>
    <InlineData("warrior")>
    Public Sub EntriesGoAfterWhatTheListHeld(kind As String)
        Dim list As New List(Of String) From {"earlier"}
        ' Two picks after one existing item leave three items, and the existing one stays first.
        Make(kind).progress(Code(0, "1", 60, "1"), "s", list)
        Assert.Equal(3, list.Count)
        Assert.Equal("earlier", list(0))
    End Sub

    <Theory>
    <InlineData("mage")>
    <InlineData("warrior")>
    Public Sub SecondCallDoesNotRepeatTheFirst(kind As String)
        Dim talents = Make(kind)
        Dim first As List(Of String) = talents.progress(Code(0, "1"), "s", New List(Of String))
        ' The same instance is reused, and the second result holds only its own entry.
        Dim second As List(Of String) = talents.progress(Code(60, "1"), "s", New List(Of String))
        Assert.Single(first)
        Assert.Single(second)
        Assert.NotEqual(first(0), second(0))
    End Sub

    <Theory>
    <InlineData("mage")>
    <InlineData("warrior")>
    Public Sub ShortStringThrowsBeforeAnyEntry(kind As String)
        Dim list As New List(Of String)
        ' Every position holds "1", so the empty list shows that the missing index 60 is read
        ' before anything is appended.
        Assert.Throws(Of IndexOutOfRangeException)(Sub() Make(kind).progress(New String("1"c, 60), "s", list))
        Assert.Empty(list)
    End Sub

    <Theory>
    <InlineData("mage")>
    <InlineData("warrior")>
    Public Sub CharactersAfterPosition60AreIgnored(kind As String)
        ' The extra "123" would pick ranks if it were read, so the empty result shows it is
        ' ignored.
        Dim result As List(Of String) = Make(kind).progress(Code() & "123", "s", New List(Of String))
        Assert.Empty(result)
    End Sub
End Class
