''' <summary>
''' Turns a positional talent code into tagged spell entries and adds them to a list the caller
''' supplies. The public string fields are a lookup table with three rank slots per talent across
''' trees Bl1, Bl2 and Bl3. progress reads character positions 0 to 60 and uses each one to pick at
''' most one rank field, collecting the choices in a working list. thistalentlist and emptylist
''' point at that one working list, which is cleared and rebuilt on each call. Once all 61 positions
''' are read, each collected identifier is wrapped with spec, appended to the caller's list, and
''' that list is returned.
''' </summary>
Public Class warriortalentclass


    ''' <summary>
    ''' Spell identifiers are keyed by tree (Bl1 to Bl3), talent number (Tal) and rank (Ran1 to
    ''' Ran3). They are public mutable fields, so changing one on an instance changes what every
    ''' later progress call on that instance emits.
    ''' </summary>
    Public warriorBl1Tal1Ran1 As String = "84570"
    ''' <summary>
    ''' Bl1 talent 1 is read at position 0 of the code. All three of its rank fields are filled, so
    ''' "1", "2" and "3" there add 84570, 84571 and 84572.
    ''' </summary>
    Public warriorBl1Tal1Ran2 As String = "84571"
    Public warriorBl1Tal1Ran3 As String = "84572"
    ''' <summary>
    ''' Bl1 talent 2 is read at position 1. In Bl1 the talent number in a field name is always the
    ''' position plus one.
    ''' </summary>
    Public warriorBl1Tal2Ran1 As String = "84579"
    Public warriorBl1Tal2Ran2 As String = "84580"
    ''' <summary>
    ''' An empty string marks a rank that has no identifier in this table. A digit that selects such
    ''' a rank still produces an entry, with an empty identifier.
    ''' </summary>
    Public warriorBl1Tal2Ran3 As String = ""
    ''' <summary>
    ''' Position 2 reads the Tal3 fields. Like the next two talents, it has two filled ranks and an
    ''' empty rank 3.
    ''' </summary>
    Public warriorBl1Tal3Ran1 As String = "80976"
    Public warriorBl1Tal3Ran2 As String = "80977"
    Public warriorBl1Tal3Ran3 As String = ""
    Public warriorBl1Tal4Ran1 As String = "12295"
    Public warriorBl1Tal4Ran2 As String = "12676"
    Public warriorBl1Tal4Ran3 As String = ""
    ''' <summary>
    ''' Bl1 talent 5 is read at position 4. "1" adds 29834, "2" adds 29838, and "3" adds an empty
    ''' identifier.
    ''' </summary>
    Public warriorBl1Tal5Ran1 As String = "29834"
    Public warriorBl1Tal5Ran2 As String = "29838"
    Public warriorBl1Tal5Ran3 As String = ""
    ''' <summary>
    ''' Bl1 talent 6, read at position 5, is one of four Bl1 talents (1, 6, 8 and 15) whose rank 3
    ''' field is filled.
    ''' </summary>
    Public warriorBl1Tal6Ran1 As String = "12834"
    Public warriorBl1Tal6Ran2 As String = "12849"
    Public warriorBl1Tal6Ran3 As String = "12867"
    Public warriorBl1Tal7Ran1 As String = "12290"
    Public warriorBl1Tal7Ran2 As String = "12963"
    Public warriorBl1Tal7Ran3 As String = ""
    ''' <summary>
    ''' Position 7 reads Bl1 talent 8, which has all three ranks filled.
    ''' </summary>
    Public warriorBl1Tal8Ran1 As String = "56636"
    Public warriorBl1Tal8Ran2 As String = "56637"
    Public warriorBl1Tal8Ran3 As String = "56638"
    ''' <summary>
    ''' Bl1 talents 9, 13, 16, 19 and 20 each have only rank 1 filled. They are read at positions 8,
    ''' 12, 15, 18 and 19.
    ''' </summary>
    Public warriorBl1Tal9Ran1 As String = "12328"
    Public warriorBl1Tal9Ran2 As String = ""
    Public warriorBl1Tal9Ran3 As String = ""
    Public warriorBl1Tal10Ran1 As String = "16493"
    Public warriorBl1Tal10Ran2 As String = "16494"
    Public warriorBl1Tal10Ran3 As String = ""
    Public warriorBl1Tal11Ran1 As String = "12289"
    Public warriorBl1Tal11Ran2 As String = "12668"
    Public warriorBl1Tal11Ran3 As String = ""
    ''' <summary>
    ''' Bl1 talent 12 is read at position 11, where "1" adds 86655 and "2" adds 12330.
    ''' </summary>
    Public warriorBl1Tal12Ran1 As String = "86655"
    Public warriorBl1Tal12Ran2 As String = "12330"
    Public warriorBl1Tal12Ran3 As String = ""
    Public warriorBl1Tal13Ran1 As String = "85730"
    Public warriorBl1Tal13Ran2 As String = ""
    Public warriorBl1Tal13Ran3 As String = ""
    Public warriorBl1Tal14Ran1 As String = "29836"
    Public warriorBl1Tal14Ran2 As String = "29859"
    Public warriorBl1Tal14Ran3 As String = ""
    ''' <summary>
    ''' Bl1 talent 15, read at position 14, is the last Bl1 talent with a filled rank 3.
    ''' </summary>
    Public warriorBl1Tal15Ran1 As String = "84583"
    Public warriorBl1Tal15Ran2 As String = "84587"
    Public warriorBl1Tal15Ran3 As String = "84588"
    Public warriorBl1Tal16Ran1 As String = "64976"
    Public warriorBl1Tal16Ran2 As String = ""
    Public warriorBl1Tal16Ran3 As String = ""
    Public warriorBl1Tal17Ran1 As String = "29723"
    Public warriorBl1Tal17Ran2 As String = "29725"
    Public warriorBl1Tal17Ran3 As String = ""
    Public warriorBl1Tal18Ran1 As String = "46867"
    Public warriorBl1Tal18Ran2 As String = "56611"
    Public warriorBl1Tal18Ran3 As String = ""
    Public warriorBl1Tal19Ran1 As String = "85388"
    Public warriorBl1Tal19Ran2 As String = ""
    Public warriorBl1Tal19Ran3 As String = ""
    ''' <summary>
    ''' Bl1 talent 20 is read at position 19, the last Bl1 position. The next character of the code
    ''' starts Bl2.
    ''' </summary>
    Public warriorBl1Tal20Ran1 As String = "46924"
    Public warriorBl1Tal20Ran2 As String = ""
    Public warriorBl1Tal20Ran3 As String = ""

    ''' <summary>
    ''' Bl2 talent N is read at position 19 + N, so talent 1 is at position 20. Talent 1 has all
    ''' three ranks filled.
    ''' </summary>
    Public warriorBl2Tal1Ran1 As String = "16487"
    Public warriorBl2Tal1Ran2 As String = "16489"
    Public warriorBl2Tal1Ran3 As String = "16492"
    ''' <summary>
    ''' Bl2 talent 2 is read at position 21. Its ranks are all filled, so "3" there adds 85742.
    ''' </summary>
    Public warriorBl2Tal2Ran1 As String = "12322"
    Public warriorBl2Tal2Ran2 As String = "85741"
    Public warriorBl2Tal2Ran3 As String = "85742"
    Public warriorBl2Tal3Ran1 As String = "12320"
    Public warriorBl2Tal3Ran2 As String = "12852"
    Public warriorBl2Tal3Ran3 As String = ""
    Public warriorBl2Tal4Ran1 As String = "20502"
    Public warriorBl2Tal4Ran2 As String = "20503"
    Public warriorBl2Tal4Ran3 As String = ""
    Public warriorBl2Tal5Ran1 As String = "12321"
    Public warriorBl2Tal5Ran2 As String = "12835"
    Public warriorBl2Tal5Ran3 As String = ""
    Public warriorBl2Tal6Ran1 As String = "61216"
    Public warriorBl2Tal6Ran2 As String = "61221"
    Public warriorBl2Tal6Ran3 As String = ""
    ''' <summary>
    ''' Bl2 has eight talents with only rank 1 filled: 7, 9, 12, 13, 14, 15, 20 and 21. They are
    ''' read at positions 26, 28, 31, 32, 33, 34, 39 and 40.
    ''' </summary>
    Public warriorBl2Tal7Ran1 As String = "12323"
    Public warriorBl2Tal7Ran2 As String = ""
    Public warriorBl2Tal7Ran3 As String = ""
    ''' <summary>
    ''' Bl2 talents 8, 10 and 18, read at positions 27, 29 and 37, fill all three ranks, as do
    ''' talents 1 and 2.
    ''' </summary>
    Public warriorBl2Tal8Ran1 As String = "12319"
    Public warriorBl2Tal8Ran2 As String = "12971"
    Public warriorBl2Tal8Ran3 As String = "12972"
    Public warriorBl2Tal9Ran1 As String = "12292"
    Public warriorBl2Tal9Ran2 As String = ""
    Public warriorBl2Tal9Ran3 As String = ""
    Public warriorBl2Tal10Ran1 As String = "12317"
    Public warriorBl2Tal10Ran2 As String = "13045"
    Public warriorBl2Tal10Ran3 As String = "13046"
    Public warriorBl2Tal11Ran1 As String = "81913"
    Public warriorBl2Tal11Ran2 As String = "81914"
    Public warriorBl2Tal11Ran3 As String = ""
    Public warriorBl2Tal12Ran1 As String = "85288"
    Public warriorBl2Tal12Ran2 As String = ""
    Public warriorBl2Tal12Ran3 As String = ""
    Public warriorBl2Tal13Ran1 As String = "29801"
    Public warriorBl2Tal13Ran2 As String = ""
    Public warriorBl2Tal13Ran3 As String = ""
    Public warriorBl2Tal14Ran1 As String = "60970"
    Public warriorBl2Tal14Ran2 As String = ""
    Public warriorBl2Tal14Ran3 As String = ""
    Public warriorBl2Tal15Ran1 As String = "46910"
    Public warriorBl2Tal15Ran2 As String = ""
    Public warriorBl2Tal15Ran3 As String = ""
    Public warriorBl2Tal16Ran1 As String = "12329"
    Public warriorBl2Tal16Ran2 As String = "12950"
    Public warriorBl2Tal16Ran3 As String = ""
    Public warriorBl2Tal17Ran1 As String = "46908"
    Public warriorBl2Tal17Ran2 As String = "46909"
    Public warriorBl2Tal17Ran3 As String = ""
    Public warriorBl2Tal18Ran1 As String = "46913"
    Public warriorBl2Tal18Ran2 As String = "46914"
    Public warriorBl2Tal18Ran3 As String = "46915"
    Public warriorBl2Tal19Ran1 As String = "29888"
    Public warriorBl2Tal19Ran2 As String = "29889"
    Public warriorBl2Tal19Ran3 As String = ""
    Public warriorBl2Tal20Ran1 As String = "46917"
    Public warriorBl2Tal20Ran2 As String = ""
    Public warriorBl2Tal20Ran3 As String = ""
    ''' <summary>
    ''' Bl2 talent 21, read at position 40, is the last Bl2 field read. "1" adds 81099, and "2" or
    ''' "3" adds an empty identifier.
    ''' </summary>
    Public warriorBl2Tal21Ran1 As String = "81099"
    Public warriorBl2Tal21Ran2 As String = ""
    Public warriorBl2Tal21Ran3 As String = ""

    ''' <summary>
    ''' Bl3 talent N is read at position 40 + N, so talent 1 is at position 41 and talent 20 is at
    ''' position 60.
    ''' </summary>
    Public warriorBl3Tal1Ran1 As String = "80685"
    Public warriorBl3Tal1Ran2 As String = "50686"
    Public warriorBl3Tal1Ran3 As String = "50687"
    ''' <summary>
    ''' Bl3 has five talents with all three ranks filled: 1, 2, 4, 5 and 19. They are read at
    ''' positions 41, 42, 44, 45 and 59.
    ''' </summary>
    Public warriorBl3Tal2Ran1 As String = "12299"
    Public warriorBl3Tal2Ran2 As String = "12761"
    Public warriorBl3Tal2Ran3 As String = "12762"
    Public warriorBl3Tal3Ran1 As String = "84614"
    Public warriorBl3Tal3Ran2 As String = "84615"
    Public warriorBl3Tal3Ran3 As String = ""
    Public warriorBl3Tal4Ran1 As String = "12298"
    Public warriorBl3Tal4Ran2 As String = "12724"
    Public warriorBl3Tal4Ran3 As String = "12725"
    Public warriorBl3Tal5Ran1 As String = "29598"
    Public warriorBl3Tal5Ran2 As String = "84607"
    Public warriorBl3Tal5Ran3 As String = "84608"
    Public warriorBl3Tal6Ran1 As String = "84604"
    Public warriorBl3Tal6Ran2 As String = "84621"
    Public warriorBl3Tal6Ran3 As String = ""
    Public warriorBl3Tal7Ran1 As String = "12311"
    Public warriorBl3Tal7Ran2 As String = "12958"
    Public warriorBl3Tal7Ran3 As String = ""
    ''' <summary>
    ''' Bl3 talents 8, 9, 11, 13, 16 and 20 have only rank 1 filled. They are read at positions 48,
    ''' 49, 51, 53, 56 and 60.
    ''' </summary>
    Public warriorBl3Tal8Ran1 As String = "12975"
    Public warriorBl3Tal8Ran2 As String = ""
    Public warriorBl3Tal8Ran3 As String = ""
    Public warriorBl3Tal9Ran1 As String = "12809"
    Public warriorBl3Tal9Ran2 As String = ""
    Public warriorBl3Tal9Ran3 As String = ""
    Public warriorBl3Tal10Ran1 As String = "29593"
    Public warriorBl3Tal10Ran2 As String = "29594"
    Public warriorBl3Tal10Ran3 As String = ""
    Public warriorBl3Tal11Ran1 As String = "57499"
    Public warriorBl3Tal11Ran2 As String = ""
    Public warriorBl3Tal11Ran3 As String = ""
    Public warriorBl3Tal12Ran1 As String = "12797"
    Public warriorBl3Tal12Ran2 As String = "12799"
    Public warriorBl3Tal12Ran3 As String = ""
    Public warriorBl3Tal13Ran1 As String = "20243"
    Public warriorBl3Tal13Ran2 As String = ""
    Public warriorBl3Tal13Ran3 As String = ""
    Public warriorBl3Tal14Ran1 As String = "80128"
    Public warriorBl3Tal14Ran2 As String = "80129"
    Public warriorBl3Tal14Ran3 As String = ""
    Public warriorBl3Tal15Ran1 As String = "80979"
    Public warriorBl3Tal15Ran2 As String = "80980"
    Public warriorBl3Tal15Ran3 As String = ""
    Public warriorBl3Tal16Ran1 As String = "50720"
    Public warriorBl3Tal16Ran2 As String = ""
    Public warriorBl3Tal16Ran3 As String = ""
    Public warriorBl3Tal17Ran1 As String = "86894"
    Public warriorBl3Tal17Ran2 As String = "86896"
    Public warriorBl3Tal17Ran3 As String = ""
    Public warriorBl3Tal18Ran1 As String = "46945"
    Public warriorBl3Tal18Ran2 As String = "46949"
    Public warriorBl3Tal18Ran3 As String = ""
    Public warriorBl3Tal19Ran1 As String = "46951"
    Public warriorBl3Tal19Ran2 As String = "46952"
    Public warriorBl3Tal19Ran3 As String = "46953"
    ''' <summary>
    ''' Bl3 talent 20 is the last talent progress reads, at position 60.
    ''' </summary>
    Public warriorBl3Tal20Ran1 As String = "46968"
    Public warriorBl3Tal20Ran2 As String = ""
    ''' <summary>
    ''' Across the three trees, 14 of the 61 talents fill all three ranks, 28 fill two and 19 fill
    ''' only rank 1. A code of 61 "3" characters therefore yields 61 entries, 47 of them with an
    ''' empty identifier. A code of 61 "2" characters yields 61 entries with 19 empty ones.
    ''' </summary>
    Public warriorBl3Tal20Ran3 As String = ""

    ''' <summary>
    ''' Working list for one call. It is replaced by emptylist at the start of progress, so whatever
    ''' it held before the call is discarded.
    ''' </summary>
    Public thistalentlist As New List(Of String)
    ''' <summary>
    ''' Only used as the list object that thistalentlist is pointed at. It is not empty after a
    ''' call, because it holds that call's identifiers.
    ''' </summary>
    Public emptylist As New List(Of String)
    ''' <summary>
    ''' Converts one talent code into tagged spell entries and appends them to talentlist. Each
    ''' position of talentstring holds the rank chosen for one talent, from "1" to "3". Each chosen
    ''' rank adds one identifier taken from the fields above. spec is copied into every entry this
    ''' call adds.
    ''' </summary>
    Public Function progress(talentstring As String, spec As String, ByRef talentlist As List(Of String)) As List(Of String)


        ' After this assignment, thistalentlist and emptylist point to the same list object, so
        ' Clear empties both. Every call on this instance refills that one list. Anything still
        ' holding the list from an earlier call sees it emptied and rebuilt.
        thistalentlist = emptylist
        ' The list is cleared before the first character is read. A call that later throws on a
        ' short code therefore leaves the shared list emptied and partly refilled, holding the
        ' entries gathered before the failing position.
        thistalentlist.Clear()
        ' The empty initial value is overwritten before it is first compared.
        Dim talentchar As String = ""


        ' Each position in talentstring is a fixed talent slot. Positions 0 to 19 are the 20
        ' talents of tree Bl1, 20 to 40 the 21 talents of Bl2, and 41 to 60 the 20 talents of Bl3.
        ' The string needs at least 61 characters, or indexing throws IndexOutOfRangeException
        ' partway through, before any entry reaches talentlist. Characters after position 60 are
        ' ignored. A null talentstring throws NullReferenceException here.
        talentchar = talentstring(0)



        ' The character at this position becomes a one-character String, so it can be compared
        ' with "1", "2" and "3". Any other character, including "0", a letter or a space, selects
        ' no rank and adds nothing. For example, a code starting "302" adds "84572" for position
        ' 0, nothing for position 1, and "80977" for position 2.
        If talentchar = "1" Then

            ' Each Add stores the field's current string. Assigning a new value to the field later
            ' does not change an entry that is already in the list.
            thistalentlist.Add(warriorBl1Tal1Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal1Ran2)

        ElseIf talentchar = "3" Then

            ' A "3" at position 0 adds 84572, one of the 14 filled third-rank identifiers in the
            ' table.
            thistalentlist.Add(warriorBl1Tal1Ran3)

        End If

        ' Position 1 is Bl1 talent 2. Its rank 3 field is empty, so "3" here adds an empty
        ' identifier.
        talentchar = talentstring(1)


        ' The chain stops at its first match, so each position adds at most one entry. A position
        ' can never contribute two ranks.
        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal2Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal2Ran2)

        ElseIf talentchar = "3" Then

            ' Nothing between here and the output loop removes empty strings, so
            ' thistalentlist.Count includes every empty identifier chosen.
            thistalentlist.Add(warriorBl1Tal2Ran3)

        End If


        ' Every block from here on has the same shape: read one character, then add the Ran1, Ran2
        ' or Ran3 field of one talent. In progress, only the field names inside each block tie a
        ' position to a talent, so renaming a field in one block remaps that position alone.
        talentchar = talentstring(2)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal3Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal3Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal3Ran3)

        End If


        ' For position 3, "2" adds 12676, "3" adds an empty identifier, and "0" adds nothing.
        talentchar = talentstring(3)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal4Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal4Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal4Ran3)

        End If

        ' Position 4 pairs with the Tal5 fields, following the Bl1 rule that the talent number is
        ' the position plus one.
        talentchar = talentstring(4)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal5Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal5Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal5Ran3)

        End If

        ' Position 5 is one of the four Bl1 positions (0, 5, 7 and 14) where every digit from "1"
        ' to "3" yields a filled identifier.
        talentchar = talentstring(5)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal6Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal6Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal6Ran3)

        End If


        talentchar = talentstring(6)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal7Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal7Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal7Ran3)

        End If

        ' Position 7 selects among the Tal8 fields, all three of which are filled.
        talentchar = talentstring(7)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal8Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal8Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal8Ran3)

        End If

        ' Position 8 is Bl1 talent 9. Only rank 1 has an identifier.
        talentchar = talentstring(8)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal9Ran1)
        ElseIf talentchar = "2" Then

            ' For position 8, this Add and the one for "3" both place an empty string in the list.
            thistalentlist.Add(warriorBl1Tal9Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal9Ran3)

        End If


        talentchar = talentstring(9)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal10Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal10Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal10Ran3)

        End If


        ' Position 10 reads the Tal11 fields: "1" adds 12289 and "2" adds 12668.
        talentchar = talentstring(10)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal11Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal11Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal11Ran3)

        End If
        talentchar = talentstring(11)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal12Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal12Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal12Ran3)

        End If

        ' Position 12 selects among the Tal13 fields, of which only rank 1 is filled.
        talentchar = talentstring(12)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal13Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal13Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal13Ran3)

        End If

        talentchar = talentstring(13)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal14Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal14Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal14Ran3)

        End If

        ' Position 14 is the last Bl1 position where "3" yields a filled identifier, 84588.
        talentchar = talentstring(14)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal15Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal15Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal15Ran3)

        End If

        ' Position 15 reads Bl1 talent 16, which has only rank 1 filled.
        talentchar = talentstring(15)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal16Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal16Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal16Ran3)

        End If


        talentchar = talentstring(16)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal17Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal17Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal17Ran3)

        End If
        ' Every Ran1 field in the table is filled. For a code whose first 18 characters are all
        ' "1", 17 filled entries have been added when this line runs, one for each of positions 0
        ' to 16.
        talentchar = talentstring(17)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal18Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal18Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal18Ran3)

        End If
        talentchar = talentstring(18)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal19Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal19Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal19Ran3)

        End If
        ' Position 19 closes Bl1. At most 20 entries can exist after this block, one for each
        ' position.
        talentchar = talentstring(19)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl1Tal20Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl1Tal20Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl1Tal20Ran3)

        End If

        ' Tree Bl2 starts here at position 20. Bl2 has 21 talents, one more than the other trees,
        ' so Bl3 starts at position 41, not 40. Inserting or removing a talent in any tree shifts
        ' every later position.
        talentchar = talentstring(20)

        ' From here through position 40, the talent number in the field name is the position minus
        ' 19.
        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal1Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal1Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal1Ran3)

        End If
        ' Position 21 reads Bl2 talent 2, whose three rank fields are all filled.
        talentchar = talentstring(21)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal2Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal2Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal2Ran3)

        End If
        talentchar = talentstring(22)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal3Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal3Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal3Ran3)

        End If
        talentchar = talentstring(23)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal4Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal4Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal4Ran3)

        End If
        talentchar = talentstring(24)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal5Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal5Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal5Ran3)

        End If
        talentchar = talentstring(25)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal6Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal6Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal6Ran3)

        End If
        ' Position 26 reads Bl2 talent 7, which has only rank 1 filled.
        talentchar = talentstring(26)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal7Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal7Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal7Ran3)

        End If
        ' Position 27 reads Bl2 talent 8, which fills all three ranks, so "3" adds 12972.
        talentchar = talentstring(27)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal8Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal8Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal8Ran3)

        End If
        talentchar = talentstring(28)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal9Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal9Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal9Ran3)

        End If
        ' Position 29 reads Bl2 talent 10. "3" there adds 13046.
        talentchar = talentstring(29)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal10Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal10Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal10Ran3)

        End If
        talentchar = talentstring(30)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal11Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal11Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal11Ran3)

        End If
        talentchar = talentstring(31)

        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal12Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal12Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal12Ran3)

        End If
        talentchar = talentstring(32)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal13Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal13Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal13Ran3)

        End If
        talentchar = talentstring(33)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal14Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal14Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal14Ran3)

        End If
        talentchar = talentstring(34)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal15Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal15Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal15Ran3)

        End If
        talentchar = talentstring(35)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal16Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal16Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal16Ran3)

        End If
        talentchar = talentstring(36)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal17Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal17Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal17Ran3)

        End If
        ' Position 37 reads Bl2 talent 18, the last Bl2 talent with a filled rank 3.
        talentchar = talentstring(37)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal18Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal18Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal18Ran3)

        End If
        talentchar = talentstring(38)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal19Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal19Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal19Ran3)

        End If
        talentchar = talentstring(39)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal20Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal20Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal20Ran3)

        End If
        ' Position 40 is the extra Bl2 slot, talent 21. Up to 41 entries can exist once this block
        ' has run.
        talentchar = talentstring(40)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl2Tal21Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl2Tal21Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl2Tal21Ran3)

        End If

        ' Tree Bl3 starts at position 41 and runs through position 60, the last position read.
        talentchar = talentstring(41)


        ' From here to the end, the talent number in the field name is the position minus 40.
        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal1Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal1Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal1Ran3)

        End If
        ' Position 42 reads Bl3 talent 2. "3" there adds 12762.
        talentchar = talentstring(42)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal2Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal2Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal2Ran3)

        End If
        talentchar = talentstring(43)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal3Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal3Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal3Ran3)

        End If
        talentchar = talentstring(44)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal4Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal4Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal4Ran3)

        End If
        ' Position 45 reads Bl3 talent 5, whose three ranks add 29598, 84607 and 84608.
        talentchar = talentstring(45)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal5Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal5Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal5Ran3)

        End If
        talentchar = talentstring(46)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal6Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal6Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal6Ran3)

        End If
        talentchar = talentstring(47)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal7Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal7Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal7Ran3)

        End If
        ' Position 48 reads Bl3 talent 8, which has only rank 1 filled.
        talentchar = talentstring(48)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal8Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal8Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal8Ran3)

        End If
        talentchar = talentstring(49)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal9Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal9Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal9Ran3)

        End If
        talentchar = talentstring(50)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal10Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal10Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal10Ran3)

        End If
        talentchar = talentstring(51)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal11Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal11Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal11Ran3)

        End If
        talentchar = talentstring(52)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal12Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal12Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal12Ran3)

        End If
        talentchar = talentstring(53)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal13Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal13Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal13Ran3)

        End If
        talentchar = talentstring(54)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal14Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal14Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal14Ran3)

        End If
        talentchar = talentstring(55)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal15Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal15Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal15Ran3)

        End If
        talentchar = talentstring(56)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal16Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal16Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal16Ran3)

        End If
        talentchar = talentstring(57)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal17Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal17Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal17Ran3)

        End If
        talentchar = talentstring(58)


        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal18Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal18Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal18Ran3)

        End If
        ' Position 59 reads Bl3 talent 19, the last talent with all three ranks filled.
        talentchar = talentstring(59)


        If talentchar = "1" Then

            ' talentlist is declared ByRef, but progress never assigns to it. The caller's
            ' variable therefore still refers to the same list after the call.
            thistalentlist.Add(warriorBl3Tal19Ran1)
        ElseIf talentchar = "2" Then

            thistalentlist.Add(warriorBl3Tal19Ran2)

        ElseIf talentchar = "3" Then

            thistalentlist.Add(warriorBl3Tal19Ran3)

        End If
        ' Position 60 is the last one read. Anything after it in talentstring has no effect.
        talentchar = talentstring(60)


        ' After this block at most 61 entries have been gathered. A code of 61 "1" characters
        ' yields exactly 61 entries, all with filled identifiers.
        If talentchar = "1" Then

            thistalentlist.Add(warriorBl3Tal20Ran1)
        ElseIf talentchar = "2" Then

            ' spec is used only in the output loop. A Nothing spec, or a field set to Nothing,
            ' becomes an empty tag there, because the & operator treats Nothing as an empty
            ' string.
            thistalentlist.Add(warriorBl3Tal20Ran2)

        ElseIf talentchar = "3" Then

            ' A "3" at position 60 adds an empty identifier, just as "2" or "3" does at every
            ' other single-rank position.
            thistalentlist.Add(warriorBl3Tal20Ran3)

        End If

        ' Entries go out in position order: all of Bl1, then Bl2, then Bl3, with talents in
        ' ascending order inside each tree. A talent left at rank zero leaves no gap in the
        ' output.
        Dim talent As String
        ' Entries are copied out of thistalentlist, so talentlist holds plain strings and is not
        ' affected when the next call clears the shared list.
        For Each talent In thistalentlist

            ' Each identifier becomes one tagged entry. With identifier "84572" and spec "x", the
            ' entry is "<spell>84572</spell><spec>x</spec>". spec is inserted exactly as given,
            ' with no escaping of angle brackets. When the chosen rank field is an empty string,
            ' the entry is "<spell></spell><spec>x</spec>".
            talentlist.Add("<spell>" & talent & "</spell><spec>" & spec & "</spec>")
        Next

        ' This is the same list the caller passed in. New entries go after whatever it already
        ' held, and nothing is checked for duplicates, so running the same code twice adds every
        ' entry twice. If talentlist is Nothing, Add throws as soon as one rank is chosen. If no
        ' rank is chosen, Nothing is returned unchanged.
        Return talentlist

    End Function


End Class
